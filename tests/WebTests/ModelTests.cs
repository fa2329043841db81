/*
 * Checks that a new DepartmentList holds two departments in a fixed order, each with its three
 * employees in order, compared element by element.
 */
using System.Linq;
using DataBinding.Model;
using Xunit;

public class ModelTests
{
    [Fact]
    public void DepartmentListHoldsTwoDepartmentsWithTheirEmployees()
    {
        var departments = new DepartmentList();
        Assert.Equal(new[] { "录音部", "唱片部" }, departments.Select(d => d.DeptName));
        Assert.Equal(new[] { "MagicBoy", "QuietBird", "Tank" }, departments[0].Employees.Select(e => e.Name));
        Assert.Equal(new[] { "Harry", "Fly", "MayDay" }, departments[1].Employees.Select(e => e.Name));
    }
}
