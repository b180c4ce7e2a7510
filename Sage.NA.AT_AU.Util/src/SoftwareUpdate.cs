/*
 * Holds a detached copy of an update's eight properties taken from the update client's
 * ISoftwareUpdate, or builds one empty for the caller to fill in. ToString puts all of them except
 * Description on one line for logs.
 */
using Sage.Ssdp.Security.Client;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// An update the service offers for a product (or the "maintenance expired" notice in its place).
    /// </summary>
    public class SoftwareUpdate
    {
        public SoftwareUpdate() { }

        /// <summary>
        /// Copies every property once; later changes to su do not reach this object, and a null su
        /// throws NullReferenceException.
        /// </summary>
        public SoftwareUpdate(ISoftwareUpdate su)
        {
            ProductId = su.ProductId;
            VersionId = su.VersionId;
            UpdateId = su.UpdateId;
            FriendlyName = su.FriendlyName;
            UpdateTypeId = su.UpdateTypeId;
            Description = su.Description;
            FileName = su.FileName;
            FileLength = su.FileLength;
        }

        public string ProductId { get; set; }
        public string VersionId { get; set; }
        public string UpdateId { get; set; }
        public string FriendlyName { get; set; }
        public string UpdateTypeId { get; set; }
        public string Description { get; set; }
        public string FileName { get; set; }
        public long FileLength { get; set; }

        public override string ToString()
        {
            return string.Format("Update: {0} {1} [{2}] {3} {4} ({5} bytes) {6}", ProductId, VersionId, UpdateId, FriendlyName, UpdateTypeId, FileLength, FileName);
        }
    }
}
