/*
 * Keeps a text box to numeric input as the user types, and converts between its text and a
 * nullable double. TextChanged checks each edit against IsValidPartialValue, the sign rule and the
 * maximum length. LostFocus then normalises whatever was left, and SetValue formats values with
 * zero padding. The Up and Down key commands step the value by one within the configured bounds.
 */
using System;
using System.Windows.Input;
using Core;

namespace Infragistics
{
	/// <summary>
	/// Text box that rejects each edit breaking sign, range or length rules by removing the last
	/// character, raises a value still below the minimum to it when focus leaves, and pads with
	/// leading zeros to a minimum digit count.
	/// </summary>
	public class CPNumericTextView : CPTextView
	{
		/// <summary>
		/// isDecimal selects the decimal keyboard and lets a lone "." count as a partial value.
		/// </summary>
		public CPNumericTextView(string contextId, bool isDecimal) : base(contextId)
		{
			_isDecimal = isDecimal;
			if (isDecimal)
			{
				SetKeyboardType(KeyboardType.NUMBER_DECIMAL);
			}
			else
			{
				SetKeyboardType(KeyboardType.NUMBER);
			}
		}

        private bool _allowNegatives = true;
		public bool AllowNegatives
		{
			get
			{
				return _allowNegatives;
			}
			set
			{
				_allowNegatives = value;
			}
		}
		
		private double? _minValue;

        public double? MinValue
		{
			get
			{
				return _minValue;
			}
			set
			{
				_minValue = value;
			}
		}
        
        private double? _maxValue;
		public double? MaxValue
		{
			get
			{
				return _maxValue;
			}
			set
			{
				_maxValue = value;
			}
		}
		
		private int _minDigits;

        public int MinNumberOfDigits
		{
			get
			{
				return _minDigits;
			}
			set
			{
				_minDigits = value;
			}
		}

				
		/// <summary>
		/// Compared with the full text length, so a minus sign and a decimal point count as digits.
		/// </summary>
		private int _maxDigits = int.MaxValue;

        public int MaxNumberOfDigits
		{
			get
			{
				return _maxDigits;
			}
			set
			{
				_maxDigits = value;
			}
		}
		
		private bool _isDecimal;

		protected override void TextChanged()
		{
			var text = GetText();

			if (text != null && text.Length > 0)
			{
				// An edit passes only if it is a valid partial value, has no minus sign when
				// negatives are disallowed, and fits the length limit. With a maximum of 100,
				// typing "1000" is trimmed back to "100".
				if (IsValidPartialValue(text) && (_allowNegatives || text.Contains("-") == false) && text.Length <= _maxDigits)
				{
					base.TextChanged();
				}
				else
				{
					// The rejected text loses its last character, which assumes the offending edit
					// was typed at the end. Selecting all afterwards makes the next keystroke
					// replace the whole text.
					var resultText = text.Substring(0, text.Length - 1);
					SetText(resultText);
					SelectAllText();
				}
			}
			else if (text != null && text.Equals(""))
            {
                // Clearing the box is passed on as a change. Null text raises nothing.
                base.TextChanged();
            }
		}

		private bool IsValidPartialValue(string numericString)
		{
			if (IsValidValue(numericString))
			{
				return true;
			}
			else if (_allowNegatives && numericString.Equals("-"))
			{
				return true;
			}
			else if (_isDecimal && numericString.Equals("."))
			{
				return true;
			}

			return false;
		}
		
		private bool IsValidValue(string numericString)
		{
			var isNumber = CPStringUtility.IsNumeric(numericString);
			var isGood = true;

			if (isNumber)
			{
				var numberVal = NativeStringUtility.ParseNumber(numericString);
				// More digits only move a partial value away from zero, so the minimum refuses only
				// negative ones: with a minimum of 10, typing "1" on the way to "15" is kept.
				if (numberVal < 0 && NativeNullableUtility.IsNullDouble(_minValue) == false && NativeNullableUtility.UnwrapDouble(_minValue) > numberVal)
				{
					isGood = false;
				}

				// Unlike the minimum, the maximum is applied to every partial value, since more
				// digits can only make a positive value larger.
				if (NativeNullableUtility.IsNullDouble(_maxValue) == false && NativeNullableUtility.UnwrapDouble(_maxValue) < numberVal)
                {
                    isGood = false;
                }

				return isGood;
			}

			return false;
		}

		public void SetValue(double? value)
		{
			// A null value shows as an empty box, and GetValue then returns null again.
			if (NativeNullableUtility.IsNull(value))
			{
				SetText("");
			}
			else
			{
				var numString = NativeStringUtility.ConvertNumberToString(NativeNullableUtility.UnwrapDouble(value));

				// Padding example: 7 with a minimum of 3 digits becomes "007"; a negative value
				// gets zeros after the sign.
				while (numString.Length < _minDigits)
				{
					numString = numString.StartsWith("-") ? "-0" + numString.Substring(1) : "0" + numString;
				}

				SetText(numString);
			}
		}

		public double? GetValue()
		{
			var s = GetText();

			// Text that is empty or not numeric, such as a lone "-", reads as null.
			if (s != null && s.Length > 0 && CPStringUtility.IsNumeric(s))
			{
				return NativeNullableUtility.WrapDouble(NativeStringUtility.ParseNumber(s));
			}
			else
			{
				return null;
			}
		}

		public override void LostFocus()
		{
			var text = GetText();

			if (text != null && text.Length > 0)
			{
				// Leftovers that are only partial values, such as "-" or ".", are cleared when
				// focus leaves.
				if (CPStringUtility.IsNumeric(text) == false)
				{
					SetText("");
				}
				else
				{
					if (NativeNullableUtility.IsNullDouble(_minValue) == false && NativeNullableUtility.UnwrapDouble(_minValue) > NativeStringUtility.ParseNumber(text))
					{
						// SetValue also pads to the minimum digit count, so a raised value is
						// padded as well. With a minimum of 10 and text "3", the box becomes "10".
						SetValue(_minValue);
					}
					else if (text.Length < _minDigits)
				{
					while (text.Length < _minDigits)
					{
						text = text.StartsWith("-") ? "-0" + text.Substring(1) : "0" + text;
					}
						SetText(text);
				}
			}
			}
			
            
            if (HasUserFocus())
            {
                // The focus manager stops tracking this box as its focused text box.
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().RegisterFocusedTextbox(null);
            }

			base.LostFocus();
		}
		
		public override CPList GetSupportedKeyCommands()
		{
			var commands = base.GetSupportedKeyCommands();

			commands.Add(new CPKeyCommand(new CPKeyCombo(Key.Up),
										new CPKeyboardCommandBlock(delegate(CPKeyCombo k)
											{
												var val = GetValue();
												if (NativeNullableUtility.IsNullDouble(val) == false)
												{
													var doubleVal = NativeNullableUtility.UnwrapDouble(val);
													// Up adds one and clamps only to the maximum: with a
													// maximum of 5, "4.5" becomes 5 rather than 5.5.
													// Empty or non-numeric text is left alone.
													doubleVal++;

													if (NativeNullableUtility.IsNullDouble(_maxValue) == false && doubleVal > NativeNullableUtility.UnwrapDouble(_maxValue))
													{
														doubleVal = NativeNullableUtility.UnwrapDouble(_maxValue);
													}

													SetValue(NativeNullableUtility.WrapDouble(doubleVal));	
												}
											}
											)));
											
			commands.Add(new CPKeyCommand(new CPKeyCombo(Key.Down),
										new CPKeyboardCommandBlock(delegate(CPKeyCombo k)
											{
												var val = GetValue();
												if (NativeNullableUtility.IsNullDouble(val) == false)
												{
													var doubleVal = NativeNullableUtility.UnwrapDouble(val);
													// Down subtracts one and clamps only to the minimum.
													doubleVal--;
													
													if (NativeNullableUtility.IsNullDouble(_minValue) == false && doubleVal < NativeNullableUtility.UnwrapDouble(_minValue))
													{
														doubleVal = NativeNullableUtility.UnwrapDouble(_minValue);
													}

													SetValue(NativeNullableUtility.WrapDouble(doubleVal));	
												}
											}
											)));
			
			return commands;
		}
	}
}
