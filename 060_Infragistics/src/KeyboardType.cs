/*
 * On-screen keyboard layouts a text input can request, such as email or phone.
 */
using System;
#region Usings
#endregion


namespace Infragistics
{
	public enum KeyboardType
	{
		Default,
		Email,
		Numeric,
		Decimal,
		Phone
	}

}
