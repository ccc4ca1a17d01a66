namespace Infragistics
{
	internal static class HashHelpers
	{
		private const uint FNV_OFFSET_BASIS_32 = 2166136261u;
		private const uint FNV_PRIME_32 = 16777619u;

		#region ComputeStringHash
		/// <summary>
		/// Computes the hash value for the string.
		/// </summary>
		/// <param name="s">The string whose hash code we want to get.</param>
		/// <returns>The hash code of the sting.</returns>
		public static uint ComputeStringHash(string s)
		{
			// A null string hashes to 0, while an empty string returns the offset basis, so the
			// two stay distinguishable.
			uint hashedValue = 0;
			if (s != null)
			{
				hashedValue = FNV_OFFSET_BASIS_32;
				for (int i = 0; i < s.Length; ++i)
				{
					uint val = s[i];
					// Each UTF-16 char is hashed as one unit, XOR before multiply, with overflow
					// wrapping modulo 2^32.
					hashedValue = (val ^ hashedValue) * FNV_PRIME_32;
				}    
			}

			return hashedValue;
		}
		#endregion //ComputeStringHash
	}
}
