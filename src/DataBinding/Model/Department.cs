/*
 * Plain holder for a department: a name and an observable collection of its employees, both
 * settable without checks.
 */
using System.Collections.ObjectModel;
namespace DataBinding.Model{
    /// <summary>
    /// 部门
    /// </summary>
    public class Department{
        private string deptName;

        /// <summary>
        /// Stays null until the Employees setter runs; the setter stores the given reference as is.
        /// </summary>
        private ObservableCollection<Employee> employees;
        /// <summary>
        /// 名称
        /// </summary>
        public string DeptName
        {
            get { return deptName; }
            set { deptName = value; }
        }
        /// <summary>
        /// 属下员工
        /// </summary>
        public ObservableCollection<Employee> Employees
        {
            get { return employees; }
            set { employees = value; }
        }
    }
}
