/*
 * Code-behind for a phone page: the constructor loads the page's XAML, then calls Binding, which
 * builds two collections of three employees each in local variables.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Microsoft.Phone.Controls;
using DataBinding.Model;
using System.Collections.ObjectModel;

namespace DataBinding
{
    public partial class ItemSourcePage : PhoneApplicationPage
    {
        public ItemSourcePage()
        {
            // Loads the page's XAML markup; it runs before Binding so any element the markup
            // creates already exists.
            InitializeComponent();
            Binding();
        }

        private void Binding()
        {
            //绑定员工
            ObservableCollection<Employee> employees1 = new ObservableCollection<Employee>() { 
                new Employee{Number=2012, Name="MagicBoy", Sex="男", BirthYear=2000}, 
                new Employee{Number=1001, Name="QuietBird", Sex="男", BirthYear=1990},
                new Employee{Number=2555, Name="Tank", Sex="男", BirthYear=1980} 
            };

            // Numbers repeat those of the first collection (2012, 1001, 2555); nothing here needs
            // them to be unique across collections.
            ObservableCollection<Employee> employees2 = new ObservableCollection<Employee>() { 
                new Employee{Number=2012, Name="Harry", Sex="男", BirthYear=2000}, 
                new Employee{Number=1001, Name="Fly", Sex="男", BirthYear=1990},
                new Employee{Number=2555, Name="MayDay", Sex="男", BirthYear=1980} 
            };
        }
    }
}
