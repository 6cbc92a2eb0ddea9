/*
 * Holds one tile's four edge coordinates and whether it is selected.
 */
namespace Gartavan.ImageKit.Win
{
    internal struct IKTHUMBTILE
    {
        public int Left;
        public int Top;
        public int Right;
        public int Bottom;
        public bool Select;
    }
}
