/*
 * Declares a class whose only member is a private method with an empty body.
 */
using static CommonClassLib.Globals;
using CommonClassLib.Types;
using System;
using System.Windows.Forms;

namespace CommonProcessLib.DirectDbAccess.Type
{
    public class config
    {
        private void getConnectinfo()
        {
        }
    }
}
