/*
 * Shortens a string to roughly a given length, cutting just after the last space if one is found,
 * then escapes double quotes and appends an ellipsis.
 */
using System;


public class TextTruncator
    {
        public String err = null;
        public TextTruncator()
        {
        }
        public String splitString(string str, int number)
        {
            string result = str;
            if (str.Length >= number)
            {
                int lastIndex = str.Length - 1;
                int offset = lastIndex - number;
                // The count equals number, so the search runs back from index number to 1. For
                // example, "ab cd ef" with 4 finds the space at 2 and keeps "ab ".
                int index = str.LastIndexOf(" ", number, lastIndex - offset);
                result = str.Substring(0, index >= 0 ? index + 1 : number);
                // Quotes are escaped only when the input is truncated; shorter input is returned
                // unchanged.
                result = result.Replace("\"", "\\\"");
                result = result + "...";
            }
            return result;
        }
    }
