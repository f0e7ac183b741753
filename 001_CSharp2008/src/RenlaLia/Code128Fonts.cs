/*
 * Converts input text into strings for Code 128 barcode fonts in set A, B or C. Each string holds
 * a start character, the data characters, a six-character check group and a stop character. Each
 * public method first checks every input character and adds up the weighted check sum in one pass.
 * It returns an empty string on empty or invalid input, and otherwise builds the output. All three
 * sets share C128ToBars to turn the reduced check value into characters from a pattern table.
 */
using System;
namespace RenlaLia
{
    class Code128Fonts
    {
        /*
         * Functions to generate encoded strings for Code 128.
         */
		public static string Code128A(string input)
		{
            // The sum starts at 103, the value of the set A start character. Each character's
            // value is then multiplied by its 1-based position.
            int Code128Index = 103;
            int inputLength = input.Length;

            // Begin Error handling
            if (inputLength == 0)
            {
                return "";
            }
            for (int index = 1; index <= inputLength; index++)
            {
                int Code128LookupValue;
                // Check ASCII value of char.
                int charValue = input[index - 1];

                // Characters 32 through 95 take the values 0 to 63, and control characters 0
                // through 31 take 64 to 95. Anything above 95, such as a lowercase letter, makes
                // the whole result empty.
                if (charValue >= 32 && charValue <= 95)
                {
                    Code128LookupValue = charValue - 32;
                }
                else if (charValue >= 0 && charValue <= 31)
                {
                    Code128LookupValue = charValue + 64;
                }
                else
                {
                    return "";
                }
                // Calculate check digit value	
                Code128Index += (Code128LookupValue * (index));
            }
            // Example: "AB" gives 103 + 33*1 + 34*2 = 204, and 204 % 103 = 101.
            Code128Index %= 103;
            // End Error handling
            // Begin barcode conversion.
            // replace data
            string tmp = "";
            tmp += '\x00cb'; // Add START CODE 128A
            for (int i = 0; i < inputLength; i++)
            {
                // Spaces become '\x00e8'. Control characters take the values 64 to 95, drawn as in
                // set C: 64 to 94 shift up by 32 and 95 by 132. Every other character is copied.
                if (input[i] == ' ')
                {
                    tmp += '\x00e8';
                }
                else if (input[i] < ' ')
                {
                    tmp += input[i] == '\x001f' ? '\x00e3' : (char)(input[i] + 96);
                }
                else
                {
                    tmp += input[i];
                }
            }
            tmp += C128ToBars(Code128Index); // Add checkdigit
            tmp += '\x00ce';    // Add stop code
            // end barcode conversion
            return tmp;
		}
		public static string Code128B(string input)
		{
			// Set B starts its sum at 104 and accepts 32 through 126, so lowercase letters pass
			// but any control character empties the result.
			int Code128Index = 104; 
            int i, Code128LookupValue, charValue;
            int inputLength = input.Length;

            // Begin Error handling
            if (inputLength == 0)
            {
                return "";
            }

		    
		    for (i = 1; i <= inputLength; i++)
			{
				// Check ASCII value of char.
				charValue = input[i-1];
				if (charValue >= 32 && charValue <= 126)
				{
					Code128LookupValue = charValue - 32;
				}
				else
				{
					return "";
				}
				// Calculate check digit value	
				Code128Index += (Code128LookupValue*(i));
			}
			// Example: "AB" gives 104 + 33*1 + 34*2 = 205, and 205 % 103 = 102, which C128ToBars
			// then turns into six characters.
			Code128Index %= 103;
			// End Error handling
			// Begin barcode conversion.

            // replace data
            string tmp = "";
            tmp += '\x00cc'; // Add START CODE 128B
            for (i = 0; i < inputLength; i++)
            {
            if (input[i] == ' ')
            {
                tmp += '\x00e8';
            }
            else
            {
                tmp += input[i];
            }
            }
            tmp += C128ToBars(Code128Index); // Add checkdigit
            tmp += '\x00ce';    // Add stop code
                // end barcode conversion
                return tmp;
		}
		public static string Code128C(string input)
		{
			return Code128C(input, false);
		}
		/// <summary>
		/// Set C packs two digits into each symbol, so input must be all digits with an even
		/// length. With insertLeadingZero, an odd length is padded with one leading zero; otherwise
		/// it is rejected.
		/// </summary>
		public static string Code128C(string input, bool insertLeadingZero)
		{
			string retValue = "";
			int Code128LookupValue; 
			int Code128Index = 105; 
            int i;
            int inputLength = input.Length;
            // Begin Error handling
            if (inputLength == 0)
            {
                return "";
            }
            for (i = 0; i < inputLength; i++)
            {
                // Only '0' through '9' (48 to 57) pass; any other character empties the result.
                if (input[i] > 57 || input[i] < 48)
                {
                    return "";
                }
            }
            if (inputLength % 2 != 0)
            {
                if (insertLeadingZero == true)
                {
                    input = "0" + input;
                    inputLength++;
                }
                else
                {
                    return "";
                }
            }

            // Each digit pair is one value from 0 to 99, weighted by its pair position starting at
            // 1.
            for (i = 0; i < inputLength; i += 2)
            {
                Code128LookupValue = System.Convert.ToInt32(input.Substring(i, 2));
                Code128Index += (1 + i / 2) * Code128LookupValue;


                // Example: for "1234" the pairs 12 and 34 become (char)44 and (char)66, and the
                // sum is 105 + 12*1 + 34*2 = 185, which reduces to 82. The value 0 maps to
                // '\x00e8', 1 to 94 shift up by 32, and 95 to 99 shift up by 132.
                if (Code128LookupValue == 0)
                {
                    retValue += '\x00e8';
                }
                else if (Code128LookupValue >= 1 && Code128LookupValue <= 94)
                {
                    retValue += (char)(Code128LookupValue + 32);
                }
                else if (Code128LookupValue >= 95 && Code128LookupValue <= 99)
                {
                    retValue += (char)(Code128LookupValue + 132);
                }
            }
            Code128Index %= 103;
            // The start character is added in front only after the loop, because the loop builds
            // the data characters on their own.
            retValue = '\x00cd' + retValue;
            retValue += C128ToBars(Code128Index);

            retValue += '\x00ce';
			return retValue;
		}
		public Code128Fonts()
		{
		}

		/// <summary>
		/// Each check value owns six consecutive digits of the table, starting at value times 6;
		/// for example, value 102 starts at offset 612. Even positions map a digit d to character
		/// 179 + d and odd positions map it to 183 + d. The same digit therefore gives a different
		/// character depending on whether its position is even or odd.
		/// </summary>
		static string C128ToBars(int chkDigit)
		{
            const string BarCode = "2122222221222222211212231213221312221222131223121322122212132213122312121122321221321222311132221231221232212232112211322212312132122231123121313112223211223212213122123221123222112121232123212321211113231311231313211123131321131323112113132311132313111121331123311321311131231133211331213131212113312311312131132133112131313111233113213311213121133123113321113141112214114311111112241114221211241214211411221412211122141124121221141224111421121422112412112211144131112411121341111112421211421212411142121241121242114112124211124212112121412141214121211111431113411311411141131143114111134113111131411141313111414111312114122112142112322331112";

            int charBase = chkDigit * 6;

            string retStr = "";
            for (int count = 0; count < 6; count++)
            {
                int numeric;
                if (count % 2 == 0)
                {
                    // Example: the digit '2' at an even position gives 180 + 50 - 48 - 1 = 181.
                    numeric = 180 + BarCode[charBase + count] - 48 - 1;
                }
                else
                {
                    numeric = 184 + BarCode[charBase + count] - 48 - 1;
                }
                retStr += (char)numeric;
            }
            return retStr;
		}
	}
}
