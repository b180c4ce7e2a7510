using System;
using System.Windows;
using System.Windows.Controls;

namespace Sage.NA.AT_AU.Console
{
    /// <summary>
    /// Interaction logic for SplashScreen.xaml
    /// </summary>
    public partial class SplashScreen : Window
    {
        public SplashScreen()
        {
            InitializeComponent();
        }
    }
}
