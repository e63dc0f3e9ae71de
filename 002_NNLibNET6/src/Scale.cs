/*
 * Maps numbers linearly from a source range onto a destination range, either one value at a time
 * or in place over a whole array. A helper finds an array's minimum and maximum so the array can
 * be stretched across the destination range. When either range has equal bounds, results collapse
 * to the destination minimum instead of dividing by zero.
 */
namespace NN_Lib_NET6
{
    public class Scale
    {
        public static double ScaleValue(double value, double minSrcRangeValue, double maxSrcRangeValue, double minDestRangeValue, double maxDestRangeValue) 
        {
            // Values outside the source range are returned unchanged, not clamped.
            if ((minSrcRangeValue <= value) && (value <= maxSrcRangeValue)) 
            {
                if (minDestRangeValue == maxDestRangeValue) 
                {
                    return minDestRangeValue;
                }

                if (minSrcRangeValue == maxSrcRangeValue) 
                {
                    return minDestRangeValue;
                }

                // For example, 5 in [0, 10] mapped to [100, 200] gives (5/10)*100+100 = 150.
                return (((value - minSrcRangeValue) / (maxSrcRangeValue - minSrcRangeValue)) * (maxDestRangeValue - minDestRangeValue)) + minDestRangeValue;
            }

            return value;
        }

        public static bool GetScaleRange(double[] Values, ref double minRangeValue, ref double maxRangeValue) 
        {
            int length = Values.Length;
            if (length < 1) 
            {
                // An empty array gives false and leaves both ref arguments untouched.
                return false;
            }

            double maxValue = Values[0];
            double minValue = Values[0];
            for (int i = 0; i < length; i++) 
            {
                double value = Values[i];
                if (value > maxValue) 
                {
                    maxValue = value;
                }

                if (value < minValue) 
                {
                    minValue = value;
                }
            }

            minRangeValue = minValue;
            maxRangeValue = maxValue;
            return true;
        }

        public static bool ScaleArray(double[] Values, double minDestRangeValue, double maxDestRangeValue) 
        {
            double minRangeValue = 0;
            double maxRangeValue = 0;
            // Because the array's own minimum and maximum become the source range, every element
            // passes the range check. For example, {2, 4, 6} scaled to [0, 1] becomes {0, 0.5, 1}.
            if (!GetScaleRange(Values, ref minRangeValue, ref maxRangeValue)) 
            {
                return false;
            }

            return ScaleArray(Values, minRangeValue, maxRangeValue, minDestRangeValue, maxDestRangeValue);
        }

        public static bool ScaleArray(double[] Values, double minSrcRangeValue, double maxSrcRangeValue, double minDestRangeValue, double maxDestRangeValue) 
        {
            int length = Values.Length;
            double srcRange;
            int i;
            // Degenerate ranges fill every element with the destination minimum and return true
            // without any range check.
            if (minDestRangeValue == maxDestRangeValue) 
            {
                for (i = 0; i < length; i++) 
                {
                    Values[i] = minDestRangeValue;
                }

                return true;
            }
            else 
            {
                if (minSrcRangeValue == maxSrcRangeValue) 
                {
                    for (i = 0; i < length; i++) 
                    {
                        Values[i] = minDestRangeValue;
                    }

                    return true;
                }

                srcRange = maxSrcRangeValue - minSrcRangeValue;
            }

            int id = 0;
            foreach (double value in Values) 
            {
                // An out-of-range element stops the loop with false. Elements before it are
                // already rescaled, and the ones after it keep their old values.
                if (!((minSrcRangeValue <= value) && (value <= maxSrcRangeValue))) 
                {
                    return false;
                }

                Values[id++] = (((value - minSrcRangeValue) / srcRange) * (maxDestRangeValue - minDestRangeValue)) + minDestRangeValue;
            }

            return true;
        }
    }
}
