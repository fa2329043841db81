/*
 * Observable list that fills itself with two departments on construction, each with its own
 * collection of three employees, so a binding to a new instance shows data at once.
 */
using System.Collections.ObjectModel;
namespace DataBinding.Model{
    /// <summary>
    /// 集合
    /// </summary>
    public class DepartmentList : ObservableCollection<Department>
    {
        public DepartmentList()
        {
            // Items keep the order listed here; they are not sorted by Number.
            ObservableCollection<Employee> employees1 = new ObservableCollection<Employee>() { 
                new Employee{Number=2012, Name="MagicBoy", Sex="男", BirthYear=2000}, 
                new Employee{Number=1001, Name="QuietBird", Sex="男", BirthYear=1990},
                new Employee{Number=2555, Name="Tank", Sex="男", BirthYear=1980} 
            };

            ObservableCollection<Employee> employees2 = new ObservableCollection<Employee>() { 
                new Employee{Number=2012, Name="Harry", Sex="男", BirthYear=2000}, 
                new Employee{Number=1001, Name="Fly", Sex="男", BirthYear=1990},
                new Employee{Number=2555, Name="MayDay", Sex="男", BirthYear=1980} 
            };

            Department dept = new Department();
            dept.DeptName = "录音部";
            dept.Employees = employees1;
            this.Add(dept);

            // Reusing the variable is fine because a new object is created; the department already
            // added keeps its own name and employees.
            dept = new Department();
            dept.DeptName = "唱片部";
            dept.Employees = employees2;
            this.Add(dept);    
        }
    }
}
