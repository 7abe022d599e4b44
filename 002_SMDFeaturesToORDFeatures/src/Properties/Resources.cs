/*
 * Loads the BrowseForFile16 bitmap by name from the assembly's resources through one shared
 * ResourceManager, casting the returned object to Bitmap.
 */
using System.Drawing;
using System.Resources;

namespace SMDFeatures_To_ORDFeatures.Properties
{
    internal static class Resources
    {
        private static readonly ResourceManager resourceManager =
            new ResourceManager("SMDFeatures_To_ORDFeatures.Properties.Resources", typeof(Resources).Assembly);

        internal static Bitmap BrowseForFile16
        {
            get { return (Bitmap)resourceManager.GetObject("BrowseForFile16"); }
        }
    }
}
