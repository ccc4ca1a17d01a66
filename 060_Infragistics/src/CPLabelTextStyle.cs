using System;

using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// One run of label text, plain or with font and colours; zero colours and a null font mean
    /// unstyled.
    /// </summary>
    public class CPLabelTextStyle
    {
        /*
         * Parses a localized string of the format "This is a string with %bsome bold text in the middle%b"
         * into its components, adding a new string to the parameters list and modifying the localizedString
         * to "This is a string with %1 in the middle"
         */
        public static string ParseLocalizedStringForBoldStyling(string localizedString, CPList parameters)
        {
            // Each pass replaces the first pair of %b markers with %1, %2 and so on, in order, and
            // appends the bold text to parameters. The string needs an even number of markers; a
            // lone %b has no closing index for the substring call.
            int pNumber = 1;
            while (NativeStringUtility.Contains(localizedString, "%b"))
            {
                // Example: "a %bX%b b" gives index1 2, index2 5, bString "X", and the string
                // becomes "a %1 b".
                int index1 = NativeStringUtility.IndexOf(localizedString, "%b");
                int index2 = NativeStringUtility.IndexOf(localizedString, "%b", index1 + 1);

                string rawString1 = NativeStringUtility.Substring(localizedString, 0, index1);
                string bString = NativeStringUtility.Substring(localizedString, index1 + 2, index2 - (index1 + 2));
                string rawString2 = NativeStringUtility.Substring(localizedString, index2 + 2, localizedString.Length - (index2 + 2));

                string pString = pNumber.ToString();

                pString = "%" + pString;

                localizedString = rawString1 + pString + rawString2;
                parameters.Add(bString);

                pNumber++;
            }

            return localizedString;
        }

        /// <summary>
        /// Splits the string on %1..%n and returns one style object per piece, styled for parameter
        /// placeholders and plain for the rest. Placeholders are read as one digit, so only %1 to
        /// %9 map to parameters.
        /// </summary>
        public static CPList BuildLocalizedParamString(string localizedString, CPList parameters, FontFamily font, int bg, int fg)
        {
            CPList list = new CPList();

            int numOfParams = parameters.Count;

            //Split the localized string based on the parameter list.
            //The format of the string is assumed to be "Message with %1 values %2", etc
            //RawStringList will contain "Message with ", "%1", " values ", "%2", etc
            CPList rawStringList = new CPList();
            rawStringList.Add(localizedString);

            // Each pass splits every piece on one placeholder, so after pass i the list holds the
            // literal placeholders %1..%i as separate pieces.
            for (int i = 0; i < numOfParams; i++)
            {
                string searchString = "%" + (i + 1).ToString();

                CPList newList = new CPList();
                //iterate over the current list, splitting each string
                //and adding the components back into the new list
                for (int j = 0; j < rawStringList.Count; j++)
                {
                    string[] split = NativeStringUtility.Split((string)rawStringList[j], searchString);
                    bool isBlank = false;

                    for (int k = 0; k < split.Length; k++)
                    {
                        string sS = split[k];

                        // An empty piece means the split landed on a placeholder at the start, end
                        // or next to another one; it is replaced by the placeholder itself.
                        if (sS.Length == 0)
                        {
                            sS = searchString;
                            isBlank = true;
                        }

                        //if we aren't the first string, we need to add the original search
                        //string back into the list, but not if we are at the end of the list and
                        //the next component is empty
                        if (k >= 1 && k == split.Length - 1 && !isBlank)
                        {
                            newList.Add(searchString);
                        }

                        newList.Add(sS);
                    }
                }

                rawStringList = newList;
            }

            //For each string in the raw string list, determine if it is a param or just unstyled
            //and make the objects.
            for (int i = 0; i < rawStringList.Count; i++)
            {
                string currentString = (string)rawStringList[i];

                // Any two-character piece starting with % counts as a placeholder; a non-digit
                // after it yields -1 and falls back to plain text.
                if (currentString.Length == 2 && NativeStringUtility.StartsWith(currentString, "%"))
                {
                    int foundIndex = NativeStringUtility.ConvertToInt(NativeStringUtility.Substring(currentString, 1, 1), -1);

                    //deal with the edge case where there are no parameters, but we set font info.
                    if (foundIndex > 0)
                    {
                        list.Add(new CPLabelTextStyle((string)parameters[foundIndex - 1], font, bg, fg));
                    }
                    else
                    {
                        list.Add(new CPLabelTextStyle(currentString));
                    }
                }
                else
                {
                    list.Add(new CPLabelTextStyle(currentString));
                }
            }

            return list;
        }

        public CPLabelTextStyle(string text)
        {
            Text = text;

            Background = 0;
            Foreground = 0;
        }

        public CPLabelTextStyle(string text, FontFamily font, int bg, int fg)
        {
            Text = text;
            Font = font;
            Background = bg;
            Foreground = fg;
        }

        public bool HasStyle
        {
            get { return Font != null || Background != 0 || Foreground != 0; }
        }

        public string Text { get; set; }
        public FontFamily Font { get; set; }
        public int Background { get; set; }
        public int Foreground { get; set; }
    }
}
