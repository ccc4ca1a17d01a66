/*
 * Registers the GoXam license key for this assembly in a static field initializer and keeps the
 * result in _LK.
 */
using CydaLin.LogicOnly.Common;
using CydaLin.LogicOnly.Enums;
using Dapper;
using Northwoods.GoXam;
using System.Windows.Controls;

namespace CydaLin.LogicOnly.Common
{
    public static class SillyGoXamActivator
    {
        public static string _LK = Northwoods.GoXam.Diagram.LicenseKeyForDLL("<GOXAM_LICENSE_KEY>");
    }
}
