/*
 * Checks that ThumbnailComparer in FileExtName mode orders IKSORTDATA items by the extension list
 * it is given, ascending and then descending.
 */
using System.Collections;
using System.Linq;
using System.Windows.Forms;
using Gartavan.ImageKit.Win;
using Xunit;

namespace GartavanImageKitWin.Tests
{
    public class ThumbnailComparerTests
    {
        [Fact]
        public void ExtensionSortOrdersByTheMatchedExtensionInTheGivenOrder()
        {
            var items = new ArrayList
            {
                new IKSORTDATA { pFileName = "c.tif" },
                new IKSORTDATA { pFileName = "a.bmp" },
                new IKSORTDATA { pFileName = "b.jpg" },
            };
            string[] extensions = { "*.tif", "*.jpg", "*.bmp" };

            // Ascending is expected to give bmp, jpg, tif, which is the reverse of the extension
            // list order. The descending sort starts from that result and must give tif, jpg, bmp.
            items.Sort(new ThumbnailComparer(ThumbnailSort.FileExtName, SortOrder.Ascending, extensions));
            Assert.Equal(new[] { "a.bmp", "b.jpg", "c.tif" }, items.Cast<IKSORTDATA>().Select(i => i.pFileName));

            items.Sort(new ThumbnailComparer(ThumbnailSort.FileExtName, SortOrder.Descending, extensions));
            Assert.Equal(new[] { "c.tif", "b.jpg", "a.bmp" }, items.Cast<IKSORTDATA>().Select(i => i.pFileName));
        }
    }
}
