/*
 * Maps an expiry status code to the relative path of a status icon: feature statuses map to 16x16
 * colored dots, product statuses to alert images, and any other code to the gray dot under
 * images/.
 */
namespace Sage.NA.AT_AU.Console
{
    public class ImageUtil
    {
        public static string GetNameImage(int intExpiryStatus)
        {
            string strImageName = "16X16_gray.png";
            switch (intExpiryStatus)
            {
                // Example: FeatureStatus.Expired gives images/16X16_red.png.
                case (int)Util.Agent.FeatureStatus.Active:
                    strImageName = "images/16X16_green.png";
                    break;

                case (int)Util.Agent.FeatureStatus.NearExpire:
                    strImageName = "images/16X16_yellow.png";
                    break;

                case (int)Util.Agent.FeatureStatus.Expired:
                    strImageName = "images/16X16_red.png";
                    break;

                case (int)Util.Agent.FeatureStatus.ExtendedSupport:
                    strImageName = "images/16X16_orange.png";
                    break;

                // Feature and product values share one switch, so C# requires their integer values
                // to be distinct, and a code matches at most one case.
                case (int)Util.Agent.ProductStatus.Active:
                    strImageName = "images/20xX_green_alert.png";
                    break;

                case (int)Util.Agent.ProductStatus.NearExpire:
                    strImageName = "images/20xX_yellow_alert.png";
                    break;

                case (int)Util.Agent.ProductStatus.Expired:
                    strImageName = "images/20xX_red_alert.png";
                    break;

                case (int)Util.Agent.ProductStatus.ExtendedSupport:
                    strImageName = "images/20xX_orange_alert.png";
                    break;

                default:
                    strImageName = "images/16X16_gray.png";
                    break;
            }
            return strImageName;
        }
    }
}
