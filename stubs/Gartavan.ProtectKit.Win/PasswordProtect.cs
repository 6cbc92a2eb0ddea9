// Stand-in for Gartavan.ProtectKit.Win.PasswordProtect, the password licence component: not the real library.
// No password is ever valid.
using System.ComponentModel;
using System.IO;

namespace Gartavan.ProtectKit.Win
{
    public class PasswordProtect : Component
    {
        public PasswordProtect()
        {
        }

        public PasswordProtect(IContainer container)
        {
            container.Add(this);
        }

        /// <summary>Licence data the form's designer sets from its resources; it is kept, not read.</summary>
        public MemoryStream Stream { get; set; }

        /// <summary>Always False: no password is valid.</summary>
        public bool CheckPassword(string password)
        {
            return false;
        }
    }
}
