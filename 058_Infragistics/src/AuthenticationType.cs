/*
 * Integer codes for the supported authentication kinds, held in static read-only fields.
 */
namespace Infragistics
{
    public class AuthenticationType
    {
        public static readonly int Token = 1;
        public static readonly int Windows = 2;
        public static readonly int Aws = 3;
        public static readonly int TwoLeggedOAuth = 4;
    }
}
