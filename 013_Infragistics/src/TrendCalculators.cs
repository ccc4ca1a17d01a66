/*
 * Computes chart trendlines from a series of values, using each value's 1-based position as its x.
 * ProcessTrendline picks a calculator by TrendlineType. The fit calculators return a short
 * coefficient array, which the matching Evaluate method turns back into a y for any x. The
 * moving-average calculators return one value per input position instead, and IsFitTrendline tells
 * the two result shapes apart. Polynomial fits build least-squares normal equations and hand them
 * to Solve, which overwrites its inputs with the answer. NaN inputs are skipped throughout; the
 * averages carry the last value forward across them.
 */
using System;

namespace Infragistics
{
    internal static class TrendCalculators
    {
        /// <summary>
        /// Returns true for the eight fit types, whose results are coefficient arrays, and false
        /// for the moving averages and any other value.
        /// </summary>
        public static bool IsFitTrendline(TrendlineType type)
        {
            switch (type)
            {
                case TrendlineType.CubicFit:
                case TrendlineType.ExponentialFit:
                case TrendlineType.LinearFit:
                case TrendlineType.LogarithmicFit:
                case TrendlineType.PowerLawFit:
                case TrendlineType.QuadraticFit:
                case TrendlineType.QuarticFit:
                case TrendlineType.QuinticFit:
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Fit types return coefficients, or null when too few usable points exist. Average types
        /// return an array as long as seriesValues. A type not listed returns null. The period is
        /// passed only to the four windowed averages; CMA and the fits ignore it.
        /// </summary>
        public static double[] ProcessTrendline(
            double[] seriesValues, TrendlineType type, 
            int period)
        {
            switch (type)
            {
                case TrendlineType.CubicFit:
                    return TrendCalculators.CalculatePolynomialFitCoefficients(seriesValues, 3);
                case TrendlineType.ExponentialFit:
                    return TrendCalculators.CalculateExponentialFitCoefficients(seriesValues);
                case TrendlineType.LinearFit:
                    return TrendCalculators.CalculatePolynomialFitCoefficients(seriesValues, 1);
                case TrendlineType.LogarithmicFit:
                    return TrendCalculators.CalculateLogarithmicFitCoefficients(seriesValues);
                case TrendlineType.PowerLawFit:
                    return TrendCalculators.CalculatePowerLawFitCoefficients(seriesValues);
                case TrendlineType.QuadraticFit:
                    return TrendCalculators.CalculatePolynomialFitCoefficients(seriesValues, 2);
                case TrendlineType.QuarticFit:
                    return TrendCalculators.CalculatePolynomialFitCoefficients(seriesValues, 4);
                case TrendlineType.QuinticFit:
                    return TrendCalculators.CalculatePolynomialFitCoefficients(seriesValues, 5);

                case TrendlineType.CumulativeMovingAverage:
                    return TrendCalculators.CMA(seriesValues);
                case TrendlineType.ExponentialMovingAverage:
                    return TrendCalculators.EMA(seriesValues, period);
                case TrendlineType.ModifiedMovingAverage:
                    return TrendCalculators.MMA(seriesValues, period);
                case TrendlineType.SimpleMovingAverage:
                    return TrendCalculators.SMA(seriesValues, period);
                case TrendlineType.WeightedMovingAverage:
                    return TrendCalculators.WMA(seriesValues, period);
            }
            return null;
        }

        /// <summary>
        /// Linearly weighted moving average: the newest value in the window gets weight period, the
        /// oldest gets weight 1. Leading NaNs produce NaN outputs. After the first real value, a
        /// NaN repeats the previous result.
        /// </summary>
        public static double[] WMA(double[] sequence, int period)
        {
                double[] circBuf = new double[period];
                double[] wmaSequence = new double[sequence.Length];
                int rollingIndex = 0;

                for (rollingIndex = 0; rollingIndex < period; rollingIndex++)
                {
                    circBuf[rollingIndex] = 0;
                }

                double sum = double.NaN;
                double num = double.NaN;
                double den = double.NaN;
                double wma = double.NaN;
                // The position of the first non-NaN value; later positions count from it, so
                // leading NaNs do not shift the weights.
                int firstIndex = -1;
                rollingIndex = 0;

                foreach (double item in sequence)
                {
                    if (!double.IsNaN(item))
                    {
                        if (firstIndex < 0)
                        {
                            firstIndex = rollingIndex;
                        }
                        int position = rollingIndex - firstIndex;

                        // Slot in the ring buffer that holds the value leaving the window once
                        // position reaches period.
                        int restrictedRollingIndex = position % period;

                        // The first real value becomes its own average, with weight 1.
                        if (position == 0)
                        {
                            den = 1;
                            double value = item;
                            sum = value;
                            num = value;
                            wma = value;
                        }
                        else if (position < period)
                        {
                            // While the window fills, weights grow 1, 2, 3…, and den is their
                            // total (1+2+3 = 6 for period 3).
                            den += (position + 1);
                            sum = sum + item;
                            num = num + ((position + 1) * item);
                            wma = num / den;
                        }
                        else
                        {
                            // Sliding the window adds period times the new item and subtracts sum,
                            // which lowers every older weight by one. The old weight-1 item drops
                            // out this way. Example with period 3 and values 1,2,3,4: num goes 14
                            // → 14+12−6 = 20, giving 20/6 = 3.333, which is 2·1+3·2+4·3 over 6.
                            num = num + (period * item) - sum;
                            wma = num / den;
                            // The running sum must be updated after num, because num needs the sum
                            // from before the slide. The buffer slot still holds the value leaving
                            // the window (1 in the example), so sum becomes 2+3+4 = 9.
                            sum = sum + item - circBuf[restrictedRollingIndex];
                        }

                        circBuf[restrictedRollingIndex] = item;
                    }

                    wmaSequence[rollingIndex] = wma;
                    rollingIndex += 1;
                }

                return wmaSequence;
        }

        /// <summary>
        /// Exponential moving average with smoothing factor 2/(period+1); for example, period 3
        /// gives alpha 0.5. While rollingIndex is below period, it uses the plain running mean as a
        /// seed.
        /// </summary>
        public static double[] EMA(double[] sequence, int period)
        {
            int rollingIndex = 0;
            double ema = double.NaN;
            double alpha = 2.0 / (1.0 + period);
            double[] emaSequence = new double[sequence.Length];

            foreach (double item in sequence)
            {
                if (!double.IsNaN(item))
                {
                    if (rollingIndex < period)
                    {
                        // Running mean during warm-up; for example, 2,4,6 gives 2, 3, 4.
                        ema = double.IsNaN(ema) ? item : (ema * rollingIndex + item) / (rollingIndex + 1);
                    }
                    else
                    {
                        // After warm-up, the average moves alpha of the way toward the new item;
                        // continuing the example, 8 gives (8−4)·0.5+4 = 6.
                        ema = ((item - ema) * alpha) + ema;
                    }
                }

                // A NaN item leaves ema unchanged, so the previous value is repeated, or NaN if
                // none exists yet.
                emaSequence[rollingIndex] = ema;
                rollingIndex += 1;
            }

            return emaSequence;
        }

        /// <summary>
        /// Same scheme as EMA, but with the slower factor 1/period; for example, period 4 moves a
        /// quarter of the way toward each new item.
        /// </summary>
        public static double[] MMA(double[] sequence, int period)
        {
            int rollingIndex = 0;
            double mma = double.NaN;
            double alpha = 1.0 / period;
            double[] mmaSequence = new double[sequence.Length];

            foreach (double item in sequence)
            {
                if (!double.IsNaN(item))
                {
                    if (rollingIndex < period)
                    {
                        mma = double.IsNaN(mma) ? item : (mma * rollingIndex + item) / (rollingIndex + 1);
                    }
                    else
                    {
                        mma = ((item - mma) * alpha) + mma;
                    }
                }

                mmaSequence[rollingIndex] = mma;
                rollingIndex += 1;
            }

            return mmaSequence;
        }

        /// <summary>
        /// Cumulative average of everything seen so far; for example, 1,2,3 gives 1, 1.5, 2. NaN
        /// items repeat the previous result.
        /// </summary>
        public static double[] CMA(double[] sequence)
        {
            double[] cmaSequence = new double[sequence.Length];
            double cma = double.NaN;
            int rollingIndex = 0;

            foreach (double item in sequence)
            {
                if (!double.IsNaN(item))
                {
                    // The running mean is rescaled by rollingIndex, the item's position in the
                    // array, before the new item is added.
                    cma = double.IsNaN(cma) ? item : (cma * rollingIndex + item) / (rollingIndex + 1);
                }
                cmaSequence[rollingIndex] = cma;
                rollingIndex += 1;
            }

            return cmaSequence;
        }

        /// <summary>
        /// Simple moving average over the last period values. The ring buffer stores each item
        /// already divided by period, so a slide costs one add and one subtract.
        /// </summary>
        public static double[] SMA(double[] sequence, int period)
        {
            double[] smaSequence = new double[sequence.Length];

            double[] circBuf = new double[period];
            int rollingIndex = 0;
            for (rollingIndex = 0; rollingIndex < period; rollingIndex++)
            {
                circBuf[rollingIndex] = 0;
            }

            // Calculate the moving average.
            rollingIndex = 0;
            double sma = double.NaN;
            foreach (double item in sequence)
            {
                if (!double.IsNaN(item))
                {
                    double term = item / period;
                    int restrictedRollingIndex = rollingIndex % period;

                    if (rollingIndex < period)
                    {
                        // Warm-up uses the exact mean of the values seen so far, so early outputs
                        // are not diluted by the zero-filled buffer.
                        sma = double.IsNaN(sma) ? item : (sma * rollingIndex + item) / (rollingIndex + 1.0);
                    }
                    else
                    {
                        // Example with period 2 and values 2,4,6: the buffer holds 1 and 2 and sma
                        // is 3. Then 6 gives 3 + 3 − 1 = 5, which is (4+6)/2.
                        sma = sma + term - circBuf[restrictedRollingIndex];
                    }

                    // The term is written even during warm-up, so the buffer is full when the
                    // first slide needs it.
                    circBuf[restrictedRollingIndex] = term;
                }

                smaSequence[rollingIndex] = sma;
                rollingIndex += 1;
            }

            return smaSequence;
        }

        /// <summary>
        /// Same ring-buffer scheme as SMA, but it keeps raw items and sums them; for example,
        /// period 2 and 1,2,3 gives 1, 3, 5.
        /// </summary>
        public static double[] MovingSum(double[] sequence, int period)
        {
            double[] sumSequence = new double[sequence.Length];

            double[] circBuf = new double[period];
            int rollingIndex = 0;
            for (rollingIndex = 0; rollingIndex < period; rollingIndex++)
            {
                circBuf[rollingIndex] = 0;
            }

            // Calculate the moving sum.
            rollingIndex = 0;
            double movingSum = double.NaN;
            foreach (double item in sequence)
            {
                if (!double.IsNaN(item))
                {
                    double term = item;
                    int restrictedRollingIndex = rollingIndex % period;

                    if (rollingIndex < period)
                    {
                        movingSum = double.IsNaN(movingSum) ? term : movingSum + term;
                    }
                    else
                    {
                        movingSum = movingSum + term - circBuf[restrictedRollingIndex];
                    }

                    circBuf[restrictedRollingIndex] = term;
                }

                sumSequence[rollingIndex] = movingSum;
                rollingIndex += 1;
            }

            return sumSequence;
        }

        /// <summary>
        /// Least-squares fit of y = a + b·ln(x). It returns {a, b}, or null when fewer than two
        /// points have a non-NaN y.
        /// </summary>
        public static double[] CalculateLogarithmicFitCoefficients(double[] sequence)
        {
            int n = sequence.Length;
            double xiln = 0.0; double yi = 0.0, ln = 0.0, lns = 0.0;
            int count = 0;
            for (int i = 0; i < n; ++i)
            {
                // Sequence index 0 maps to x = 1, so ln(x) is defined for every position.
                double x = i + 1;
                double y = sequence[i];

                if (!double.IsNaN(x) && !double.IsNaN(y) && x > 0)
                {
                    double ix = Math.Log(x);

                    xiln += y * ix;
                    yi +=  y;
                    ln +=  ix;
                    lns +=  (ix * ix);

                    count++;
                }
            }

            if (count < 2)
                return null;

            // Standard slope formula, with ln(x) standing in for x in the linear regression.
            double b = (count * xiln - yi * ln) / (count * lns - ln * ln);
            double a = (yi - b * ln) / count;

            return new double[] { a, b };
        }

        /// <summary>
        /// Fits y = A·e^(b·x). It uses only positive y values, because ln(y) is taken, and weights
        /// each point by y. It returns {A, b}, or null with fewer than two such points.
        /// </summary>
        public static double[] CalculateExponentialFitCoefficients(double[] sequence)
        {
            int n = sequence.Length;
            double x2yiln = 0.0, yilnyi = 0.0, sxiyilnyi = 0.0, sxiyi = 0.0, syi = 0.0;
            int count = 0;
            for (int i = 0; i < n; ++i)
            {
                double x = i + 1;
                double y = sequence[i];

                if (!double.IsNaN(x) && !double.IsNaN(y) && y > 0)
                {
                    double iln = Math.Log(y);

                    x2yiln += (x * x * y);
                    yilnyi += (y * iln);
                    sxiyi += (x * y);
                    sxiyilnyi += (x * y * iln);
                    syi += y;

                    count++;
                }
            }

            if (count < 2)
                return null;

            // Closed-form solution of the y-weighted 2×2 normal equations for ln(A) and b; both
            // share the same denominator.
            double lna = (x2yiln * yilnyi - sxiyi * sxiyilnyi) / (syi * x2yiln - sxiyi * sxiyi);
            double b = (syi * sxiyilnyi - sxiyi * yilnyi) / (syi * x2yiln - sxiyi * sxiyi);

            return new double[] { Math.Exp(lna), b };
        }

        /// <summary>
        /// Fits y = a·x^b by linear regression of ln(y) on ln(x). Points with y ≤ 0 are skipped. It
        /// returns {a, b}, or null with fewer than two points.
        /// </summary>
        public static double[] CalculatePowerLawFitCoefficients(double[] sequence)
        {
            int n = sequence.Length;
            double xiyiln = 0.0, xiln = 0.0, yiln = 0.0, xilnxiln = 0.0;
            int count = 0;
            for (int i = 0; i < n; ++i)
            {
                double x = i + 1;
                double y = sequence[i];

                if (!double.IsNaN(x) && !double.IsNaN(y) && x > 0 && y > 0)
                {
                    double xln = Math.Log(x);
                    double yln = Math.Log(y);

                    xiyiln += (xln * yln);
                    xiln += xln;
                    yiln += yln;
                    xilnxiln += (xln * xln);

                    count++;
                }
            }

            if (count < 2)
                return null;

            double b = (count * xiyiln - xiln * yiln) / (count * xilnxiln - xiln * xiln);
            // The intercept comes out in log space, so it is exponentiated to give a.
            double a = Math.Exp((yiln - b * xiln) / count);

            return new double[] { a, b };
        }

        /// <summary>
        /// Gauss-Jordan elimination with full pivoting on the square matrix a. It works in place:
        /// on success, b holds the solution and a is overwritten. It returns false as soon as a
        /// zero pivot shows the system is singular.
        /// </summary>
        internal static bool Solve(double[][] a, double[] b)
        {
            int n = a[0].Length;
            int[] ipiv = new int[n];
            int[] indxr = new int[n];
            int[] indxc = new int[n];

            for (int j = 0; j < n; j++)
            {
                ipiv[j] = 0;
            }

            for (int i = 0; i < n; i++)
            {
                double max = 0.0;
                int row = 0;
                int col = 0;

                // Searches every row and column not yet used for the element with the largest
                // absolute value. Large pivots keep the elimination numerically stable.
                for (int j = 0; j < n; j++)
                {
                    if (ipiv[j] != 1)
                    {
                        for (int k = 0; k < n; k++)
                        {
                            if (ipiv[k] == 0)
                            {
                                if (Math.Abs(a[j][k]) >= max)
                                {
                                    max = Math.Abs(a[j][k]);
                                    row = j;
                                    col = k;
                                }
                            }
                        }
                    }
                }

                // Marks the pivot column as used, so later searches skip it.
                ++(ipiv[col]);

                // Moves the pivot row onto the diagonal, swapping b's entries along with the rows
                // so each equation stays intact.
                if (row != col)
                {
                    for (int l = 0; l < n; l++)
                    {
                        double swap = a[row][l];
                        a[row][l] = a[col][l];
                        a[col][l] = swap;
                    }

                    double temp = b[row];
                    b[row] = b[col];
                    b[col] = temp;
                }

                // The row and column of each pivot are recorded so the column permutation of a can
                // be undone at the end.
                indxr[i] = row;
                indxc[i] = col;

                if (a[col][col] == 0.0)
                {
                    return false;
                }

                // Scales the pivot row so its pivot becomes 1.
                double pivinv = 1.0 / a[col][col];
                a[col][col] = 1.0;

                for (int k = 0; k < n; k++)
                {
                    a[col][k] *= pivinv;
                }
                b[col] *= pivinv;

                // Eliminates the pivot column from every other row, adjusting b the same way.
                for (int j = 0; j < n; j++)
                {
                    if (j != col)
                    {
                        double d = a[j][col];
                        a[j][col] = 0;

                        for (int k = 0; k < n; k++)
                        {
                            a[j][k] -= a[col][k] * d;
                        }
                        b[j] -= b[col] * d;
                    }
                }
            }

            // Undoes the column swaps in reverse order; only a is affected, and b already holds
            // the solution.
            for (int i = n - 1; i >= 0; i--)
            {
                if (indxr[i] != indxc[i])
                {
                    for (int j = 0; j < n; j++)
                    {
                        double swap = a[j][indxr[i]];
                        a[j][indxr[i]] = a[j][indxc[i]];
                        a[j][indxc[i]] = swap;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Polynomial least-squares fit of the given order. It returns polynomialOrder+1
        /// coefficients in ascending powers of x (constant first), or null if the system cannot be
        /// solved.
        /// </summary>
        public static double[] CalculatePolynomialFitCoefficients(double[] sequence, int polynomialOrder)
        {
            int n = sequence.Length;

            double[][] sxijyi = new double[1 + polynomialOrder][];
            double[] syi = new double[1 + polynomialOrder];

            // Holds the power sums Σx^0 through Σx^(2·order), which fill the normal-equation
            // matrix.
            double[] sxi = new double[1 + 2 * polynomialOrder];
            int count = 0;
            for (int i = 0; i < sxi.Length; i++)
                sxi[i] = 0;

            for (int i = 0; i < polynomialOrder + 1; i++)
                sxijyi[i] = new double[polynomialOrder + 1];

            for (int i = 0; i < syi.Length; i++)
                syi[i] = 0.0;

            count = 0;
            for (int x = 0; x < n; ++x)
            {
                double square = 1;
                double xi = x + 1;
                double yi = sequence[x];

                if (!double.IsNaN(xi) && !double.IsNaN(yi))
                {
                    for (int i = 0; i < sxi.Length; ++i)
                    {
                        // Accumulates successive powers of xi, starting from xi^0 = 1.
                        sxi[i] += square;
                        square *= xi;
                        ++count;
                    }
                }
            }

            if (count < polynomialOrder)
                return null;

            // Matrix entry [i][j] is Σx^(i+j). Example: for values 1,2,3 with order 1, the matrix
            // is [[3,6],[6,14]] and the right side is [6,14], which solves to the coefficients {0,
            // 1}, that is y = x.
            for (int i = 0; i <= polynomialOrder; ++i)
            {
                for (int j = 0; j <= polynomialOrder; ++j)
                {
                    sxijyi[i][j] = 0.0;
                    sxijyi[i][j] += sxi[i + j];
                }
            }

            for (int x = 0; x < n; ++x)
            {
                double xi = x + 1;
                double yi = sequence[x];

                if (!double.IsNaN(xi) && !double.IsNaN(yi))
                {
                    // Right side entry i is Σx^i·y.
                    for (int i = 0; i <= polynomialOrder; ++i)
                        syi[i] += Math.Pow(xi, i) * yi;
                }
            }

            // Solve overwrites syi with the coefficients, so syi is returned as the result.
            bool fres = TrendCalculators.Solve(sxijyi, syi);
            if (!fres)
                return null;

            return syi;
        }

        /// <summary>
        /// Evaluates Σ c_i·x^i using the ascending order produced by
        /// CalculatePolynomialFitCoefficients. It returns NaN for an empty array or for an x that
        /// is infinite or NaN.
        /// </summary>
        public static double PolynomialEvaluate(double[] coefficients, double x)
        {
            if (coefficients.Length < 1 || double.IsInfinity(x) || double.IsNaN(x))
                return double.NaN;

            double y = 0;
            for (int i = 0; i < coefficients.Length; ++i)
            {
                y += coefficients[i] * Math.Pow(x, i);
            }

            return y;
        }

        /// <summary>
        /// Evaluates a + b·ln(x) from the {a, b} pair. It returns NaN for a wrong coefficient
        /// count, a negative x, or an x that is infinite or NaN.
        /// </summary>
        public static double LogarithmicEvaluate(double[] coefficients, double x)
        {
            if (coefficients.Length != 2 || x < 0 || double.IsInfinity(x) || double.IsNaN(x))
                return double.NaN;

            double y = coefficients[0] + coefficients[1] * Math.Log(x);
            return y;
        }

        /// <summary>
        /// Evaluates A·e^(b·x) from the pair returned by CalculateExponentialFitCoefficients.
        /// </summary>
        public static double ExponentialEvaluate(double[] coefficients, double x)
        {
            if (coefficients.Length != 2 || x < 0 || double.IsInfinity(x) || double.IsNaN(x))
                return double.NaN;

            double y = coefficients[0] * Math.Exp(coefficients[1] * x);
            return y;
        }

        /// <summary>
        /// Evaluates a·x^b from the pair returned by CalculatePowerLawFitCoefficients.
        /// </summary>
        public static double PowerLawEvaluate(double[] coefficients, double x)
        {
            if (coefficients.Length != 2 || x < 0 || double.IsInfinity(x) || double.IsNaN(x))
                return double.NaN;

            double y = coefficients[0] * Math.Pow(x, coefficients[1]);
            return y;
        }
    }
}
