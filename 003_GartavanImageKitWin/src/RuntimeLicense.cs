/*
 * A License whose LicenseKey is the GUID of the type given to the constructor. A null type is
 * refused with a NullReferenceException carrying text from ResourceStrings, and Dispose has
 * nothing to release.
 */
using System;

using System.ComponentModel;

namespace Gartavan.ImageKit.Win
{
    internal class RuntimeLicense : License
    {
        private Type licensedType;

        internal RuntimeLicense(Type type)
        {
            if (type == null)
            {
                throw new NullReferenceException(ResourceStrings.ResourceTextAt476() as string);
            }
            this.licensedType = type;
        }

        public override string LicenseKey
        {
            get
            {
                return this.licensedType.GUID.ToString();
            }
        }

        public override void Dispose()
        {
        }
    }
}
