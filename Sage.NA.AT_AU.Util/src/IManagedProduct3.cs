/*
 * Extends IManagedProduct2 with a flag, date, string property and date-taking method implementers
 * must provide.
 */
using System;

namespace Sage.NA.AT_AU.Util
{
    public interface IManagedProduct3 : IManagedProduct2
    {
        bool IsSubscription { get; }
        string InvoiceSearchParms { get; }
        DateTime CurrentSubscriptionExpriy { get; }
        String ProcessSubscription(DateTime expirydate);
    }
}
