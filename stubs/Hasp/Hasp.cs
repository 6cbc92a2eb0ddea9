// Stand-in for the Hasp dongle licence API (namespace Hasp): not the real library.
// No key is ever present: every login answers HaspNotFound.
namespace Hasp
{
    public enum HaspStatus
    {
        StatusOk = 0,
        HaspNotFound = 1
    }

    public class HaspFeature
    {
        private HaspFeature(int feature)
        {
            Feature = feature;
        }

        public int Feature { get; }

        public static HaspFeature Default { get; } = new HaspFeature(0);

        public static HaspFeature FromFeature(int feature)
        {
            return new HaspFeature(feature);
        }
    }

    /// <summary>A session with the key for one feature. From VB (Imports Hasp) write Hasp.Hasp.</summary>
    public class Hasp
    {
        public Hasp(HaspFeature feature)
        {
            Feature = feature;
        }

        public HaspFeature Feature { get; }

        /// <summary>Always HaspNotFound: no key is present.</summary>
        public HaspStatus Login(string vendorCode)
        {
            return HaspStatus.HaspNotFound;
        }

        /// <summary>Always HaspNotFound: no session was opened.</summary>
        public HaspStatus Logout()
        {
            return HaspStatus.HaspNotFound;
        }
    }
}
