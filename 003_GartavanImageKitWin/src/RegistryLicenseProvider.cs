/*
 * A license provider that grants a license at runtime without checks. At design time it grants one
 * only when a value under HKEY_CLASSES_ROOT, named by the type's GUID, equals a resource string.
 * Otherwise it throws with a culture-chosen message or returns null.
 */
namespace Gartavan.ImageKit.Win
{
	internal class RegistryLicenseProvider : System.ComponentModel.LicenseProvider
	{

		private const string LKEY_CLASS = @"CLSID\{29A5E7D6-6B06-442a-B5CA-A183BDAC3B78}\Control";
		private const string LKEY_INSTALL = "Installed";
		private string sMessage;

		public RegistryLicenseProvider()
		{
			string sCulture = System.Globalization.CultureInfo.CurrentCulture.EnglishName;
			// The culture's English name needs at least eight characters, or Substring throws.
			sCulture = sCulture.Substring(0, 8);
			sCulture = sCulture.ToUpper();
			if (sCulture.CompareTo(ResourceStrings.ResourceTextAt392()) == 0)
			{
				sMessage = ResourceStrings.ResourceTextAt124() as string;
			}
			else
			{
				sMessage = ResourceStrings.ResourceTextAt0() as string;
			}
		}

		public override System.ComponentModel.License GetLicense(System.ComponentModel.LicenseContext context, System.Type type, object instance, bool allowExceptions)
		{
			if (context.UsageMode == System.ComponentModel.LicenseUsageMode.Runtime)
			{
				return new RuntimeLicense(type);
			}

			if (context.UsageMode == System.ComponentModel.LicenseUsageMode.Designtime)
			{
				Microsoft.Win32.RegistryKey subKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(ResourceStrings.ResourceTextAt240() as string);
				if (subKey != null)
				{
					// The cast throws if the stored value is not a string.
					string sEnable = (string)subKey.GetValue(type.GUID.ToString());
					if (sEnable != null)
					{
						if (string.Compare(ResourceStrings.ResourceTextAt210() as string, sEnable, false) == 0)
						{
							// 使用可能
							return new TypeLicense(type);
						}
					}
				}

				if (allowExceptions)
				{
					throw new System.ComponentModel.LicenseException(type, instance, sMessage);
				}
				else
				{
					return null;
				}
			}

			// Usage modes other than Runtime and Designtime get no license.
			return null;
		}
	}
}
