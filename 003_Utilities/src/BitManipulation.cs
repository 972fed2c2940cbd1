/*
 * Scans a 32-bit unsigned value from the most significant bit down, either finding the highest set
 * bit or unpacking each bit into a 32-entry array of 0s and 1s.
 */
using System;


namespace Utilities {
    public class BitManipulation {
        const int BITS_IN_UINT32 = 32;


        #region public methods
        /// <summary>
        /// Returns the position of the highest set bit (31 for the top bit), or -1 when bits is 0;
        /// 0x00000010 gives 4.
        /// </summary>
        public static int first_bit_set (uint bits) {
            uint mask = 0x80000000;
            bool done = false;
            bool found = false;

            int result = -1;
            int index = 31;

            done = (bits == 0);
            while ((done == false) && (found == false)) {
                found = ((bits & mask) != 0);
                if (found == false) {
                    --index;
                    mask = mask >> 1;
                    done = (mask == 0);
                }
            }
            if (found) {
                result = index;
            }
            return result;
        }

        /// <summary>
        /// Entry 0 holds bit 31 and entry 31 holds bit 0; a zero input skips the loop and returns
        /// the all-zero array.
        /// </summary>
        public static int [] all_bits_set (uint bits) {
            uint mask = 0x80000000;
            int [] results = new Int32 [BITS_IN_UINT32];
            bool done = false;
            int i = 0;

            done = (bits == 0);
            while (done == false) {
                results [i] = 0;
                if ((bits & mask) != 0) {
                    results [i] = 1;
                }
                i++;
                mask = mask >> 1;
                done = (mask == 0);
            }
            return results;
        }
        #endregion

    }
}
