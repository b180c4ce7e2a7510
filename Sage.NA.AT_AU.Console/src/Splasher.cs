/*
 * Holds one splash window shared by Main and MainWindow. ShowSplash and CloseSplash do nothing
 * when none is set, and closing also disposes the window when it is disposable.
 */
using System;
using System.Windows;

namespace Sage.NA.AT_AU.Console
{
    public static class Splasher
    {
        public static Window Splash { get; set; }

        public static void ShowSplash()
        {
            if (Splash != null)
            {
                Splash.Show();
            }
        }

        public static void CloseSplash()
        {
            if (Splash != null)
            {
                Splash.Close();
                if (Splash is IDisposable)
                {
                    (Splash as IDisposable).Dispose();
                }
            }
        }
    }
}
