/*
 * Event data carrying one settable ManagedProductInfo, which stays null until a caller assigns it.
 */
using System;

namespace Sage.NA.AT_AU.Util
{
    public class ManagedProductInfoEventArgs :
        EventArgs
    {
        public ManagedProductInfo ManagedProductInfo { get; set; }

        public ManagedProductInfoEventArgs() {}
    }
}
