/*
 * Plain employee record: four get/set properties over private fields, with no validation and no
 * change notification, so bound UI will not see later property changes.
 */
namespace DataBinding.Model{
    /// <summary>
    /// 员工
    /// </summary>
    public class Employee
    {

        private int number;
        private string name;
        private string sex;
        /// <summary>
        /// A plain year such as 1990; nothing checks its range.
        /// </summary>
        private int birthYear;

        /// <summary>
        /// 工号
        /// </summary>
        public int Number
        {
            get { return number; }
            set { number = value; }
        }
        /// <summary>
        /// 姓名
        /// </summary>
        public string Name
        {
            get { return name; }
            set { name = value; }
        }
        /// <summary>
        /// 性别
        /// </summary>
        public string Sex
        {
            get { return sex; }
            set { sex = value; }
        }
        /// <summary>
        /// 出生年份
        /// </summary>
        public int BirthYear
        {
            get { return birthYear; }
            set { birthYear = value; }
        }
    }
}
