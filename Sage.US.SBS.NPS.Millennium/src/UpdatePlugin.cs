/*
 * Exposes product details from one Data object, created with the plugin, through IManagedProduct2,
 * and can stop the product's running processes. Each property passes a Data member through;
 * IsInstalled compares its member with true. CloseProduct kills every process matching the listed
 * executable names and gathers any failures into one message. The install hooks do nothing.
 */
using System;
using System.Diagnostics;
using Sage.NA.AT_AU.Util;
using Microsoft.Win32;

namespace Sage.US.SBS.NPS.Millennium
{
    /// <summary>
    /// IManagedProduct2 implementation.
    /// </summary>
    public class UpdatePlugin : IManagedProduct2
    {
        private Data flexData = new Data(true);

        public string ProductId
        {
            get { return flexData.ProductId; }
        }

        public string ProductLineName
        {
            get { return flexData.ProductLineName; }
        }

        public string VersionId
        {
            get { return flexData.VersionId; }
        }

        public string SerialNumber
        {
            get { return flexData.SerialNumber; }
        }

        public string ClientId
        {
            get { return flexData.ClientId; }
        }

        public string Locale
        {
            get { return flexData.Locale; }
        }


        public string DisplayName
        {
            get { return flexData.DisplayName; }
        }

        public long ExpiryGap
        {
            get { return flexData.ExpriyGap; }
        }

        public bool IsInstalled
        {
            get { return flexData.IsInstalled == true; }
        }

        public bool IsNotifyOnly
        {
            get { return flexData.IsNotifyOnly; }
        }

        public string[] Executables
        {
            get { return flexData.Executables; }
        }

        public string CloseProduct()
        {
            //this implementation reads all the executables on the list, obtains all instances of the running process and kills it 
            if (flexData.Executables.Length == 0)
            {
                return String.Empty;
            }
            string err = String.Empty;
            for (int i = 0; i < flexData.Executables.Length; i++)
            {
                // An exception skips the remaining processes for this name only; the loop still
                // goes on to the next executable.
                try
                {
                    // GetProcessesByName matches the friendly process name, so a listed name that
                    // includes an .exe extension finds no process and nothing is killed.
                    Process[] ps = Process.GetProcessesByName(flexData.Executables[i]);
                    foreach (Process p in ps)
                    {
                        Process.GetProcessById(p.Id).Kill();
                    }
                }
                catch (Exception ex)
                {
                    if (String.IsNullOrEmpty(err))
                    {
                        err = String.Format("{0}: {1}", flexData.Executables[i], ex.Message);
                    }
                    else
                    {
                        // Each later failure is added on a new line, so two failing names give "A:
                        // first message", a newline, then "B: second message". An empty return
                        // means nothing threw.
                        err = String.Format("{0}\n{1}: {2}", err, flexData.Executables[i], ex.Message);
                    }
                }
            }
            return err;
        }

        public string PreInstallActions()
        {
            // Both install hooks return an empty string, the same value CloseProduct returns when
            // every kill succeeds.
            return String.Empty;
        }

        public string PostInstallActions()
        {
            return String.Empty;
        }

        public Sage.NA.AT_AU.Util.Attribute[] Attributes
        {
            get
            {
                return flexData.Attributes;
            }
        }
    }
}
