/*
 * License whose key is the GUID string of the type it was created for.
 */
using System;
using System.ComponentModel;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Gartavan.ImageKit.Win
{
    internal class TypeLicense : License
    {
        internal TypeLicense(Type type)
        {
            // A null type is rejected here rather than failing later when LicenseKey is read.
            if (type == null)
            {
                throw new NullReferenceException(ResourceStrings.ResourceTextAt476() as string);
            }
            this.licensedType = type;
        }

        public override string LicenseKey
        {
            get { return licensedType.GUID.ToString(); }
        }

        /// <summary>
        /// Holds no unmanaged resources, so disposal has nothing to release.
        /// </summary>
        public override void Dispose()
        {
        }

        private Type licensedType;
    }
}
