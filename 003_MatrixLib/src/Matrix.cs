/*
 * Holds a dense grid of doubles and provides row and column sums, conversions from one-dimensional
 * arrays, products, differences and inverses. Each Matrix owns its array: the array constructor
 * and Clone copy it, so instances never share storage. The static operations validate their
 * arguments first, throwing the library's exceptions, and return a new Matrix without changing
 * their inputs.
 */
using System;

namespace Matrix_Lib
{
    [Serializable]
    public class Matrix
    {
        /// <summary>
        /// Always non-null: every constructor assigns a new array here.
        /// </summary>
        private double[,] in_Mat;

        // public constructors
        public Matrix(int noRows, int noCols)
        {
            in_Mat = new double[noRows, noCols];
        }
        public Matrix(double[,] Mat)
        {
            if (Mat == null) throw new MatrixNullException();
            // Copying means later writes to the caller's array do not reach this matrix, and
            // writes through the indexer do not reach the caller's array.
            in_Mat = (double[,])Mat.Clone();
        }

        // public properties
        public double this[int Row, int Col]
        {
            get { return in_Mat[Row, Col]; }
            set { in_Mat[Row, Col] = value; }
        }
        public int NoRows
        {
            get { return in_Mat.GetLength(0); }
        }
        public int NoCols
        {
            get { return in_Mat.GetLength(1); }
        }

        // public methods
        public Matrix Clone()
        {
            // Goes through the copying constructor, so the clone and the original can be changed
            // independently.
            return new Matrix(in_Mat);
        }
        public static Vector ColSum(Matrix Mat)
        {
            if (Mat == null) throw new MatrixNullException();
            Vector v = new Vector(Mat.NoCols);
            // Each column total collects one entry from every row; for rows {1,2,3} and {4,5,6}
            // the result is {5,7,9}.
            for (int Row = 0; Row < Mat.NoRows; Row++)
                for (int Col = 0; Col < Mat.NoCols; Col++) v[Col] += Mat[Row, Col];
            return v;
        }
        public Vector RowSum()
        {
            Vector v = new Vector(NoRows);
            for (int Row = 0; Row < NoRows; Row++)
                for (int Col = 0; Col < NoCols; Col++) v[Row] += in_Mat[Row, Col];
            return v;
        }
        /// <summary>
        /// A one-column array holding the values.
        /// </summary>
        public static double[,] OneD_2_TwoD(double[] Vect)
        {
            if (Vect == null) throw new MatrixNullException();
            double[,] t = new double[Vect.Length, 1];
            for (int Row = 0; Row < Vect.Length; Row++) t[Row, 0] = Vect[Row];
            return t;
        }
        /// <summary>
        /// A square array with the values on its diagonal and zeros elsewhere.
        /// </summary>
        public static double[,] diag(double[] Vect)
        {
            if (Vect == null) throw new MatrixNullException();
            double[,] t = new double[Vect.Length, Vect.Length];
            for (int Row = 0; Row < Vect.Length; Row++) t[Row, Row] = Vect[Row];
            return t;
        }

        public static Matrix Identity(int n)
        {
            Matrix m = new Matrix(n, n);
            for (int i = 0; i < n; i++) m[i, i] = 1;
            return m;
        }
        public static Matrix Multiply(Matrix m1, Matrix m2)
        {
            if (m1 == null || m2 == null) throw new MatrixNullException();
            if (m1.NoCols != m2.NoRows) throw new MatrixDimensionException();
            Matrix r = new Matrix(m1.NoRows, m2.NoCols);
            // Row, k, column order reads each m1 entry once and walks m2 along its rows; skipping
            // a zero entry drops that entry's whole row of products from the sum.
            for (int Row = 0; Row < m1.NoRows; Row++)
                for (int k = 0; k < m1.NoCols; k++)
                {
                    double a = m1[Row, k];
                    if (a == 0) continue;
                    for (int Col = 0; Col < m2.NoCols; Col++) r[Row, Col] += a * m2[k, Col];
                }
            return r;
        }
        public static Matrix operator *(Matrix m1, Matrix m2)
        {
            return Multiply(m1, m2);
        }
        public static Matrix Subtract(Matrix m1, Matrix m2)
        {
            if (m1 == null || m2 == null) throw new MatrixNullException();
            if (m1.NoRows != m2.NoRows || m1.NoCols != m2.NoCols) throw new MatrixDimensionException();
            Matrix r = new Matrix(m1.NoRows, m1.NoCols);
            for (int Row = 0; Row < m1.NoRows; Row++)
                for (int Col = 0; Col < m1.NoCols; Col++) r[Row, Col] = m1[Row, Col] - m2[Row, Col];
            return r;
        }
        public static Matrix operator -(Matrix m1, Matrix m2)
        {
            return Subtract(m1, m2);
        }
        /// <summary>
        /// Gauss-Jordan elimination with partial pivoting. A pivot below 1e-12 in absolute value
        /// counts as zero, and the matrix as singular.
        /// </summary>
        public static Matrix Inverse(Matrix Mat)
        {
            if (Mat == null) throw new MatrixNullException();
            int n = Mat.NoRows;
            if (n != Mat.NoCols) throw new MatrixNotSquare();
            // Eliminating on a clone leaves the caller's matrix untouched; every row operation
            // below is applied to both a and inv, so once a has become the identity, inv holds the
            // inverse.
            Matrix a = Mat.Clone();
            Matrix inv = Identity(n);
            for (int Col = 0; Col < n; Col++)
            {
                int p = Col;
                for (int Row = Col + 1; Row < n; Row++)
                    if (Math.Abs(a[Row, Col]) > Math.Abs(a[p, Col])) p = Row;
                // The pivot is the largest candidate, so failing here means the whole remaining
                // column is near zero; {{1,2},{2,4}} leaves its second row all zeros after the
                // first pass.
                if (Math.Abs(a[p, Col]) < 1e-12) throw new MatrixSingularException();
                for (int k = 0; k < n; k++)
                {
                    double t = a[Col, k]; a[Col, k] = a[p, k]; a[p, k] = t;
                    t = inv[Col, k]; inv[Col, k] = inv[p, k]; inv[p, k] = t;
                }
                // Cached because the loop below turns a[Col, Col] into 1 partway through, which
                // would change the divisor for later k.
                double d = a[Col, Col];
                for (int k = 0; k < n; k++) { a[Col, k] /= d; inv[Col, k] /= d; }
                // Clears the column in rows above the pivot as well as below, so no
                // back-substitution follows. For {{4,7},{2,6}} the first pass gives rows [1, 1.75
                // | 0.25, 0] and [0, 2.5 | -0.5, 1], and the second yields inv rows [0.6, -0.7]
                // and [-0.2, 0.4].
                for (int Row = 0; Row < n; Row++)
                {
                    // Read before the update loop, since that loop zeroes a[Row, Col] when k
                    // reaches Col.
                    double f = a[Row, Col];
                    if (Row == Col || f == 0) continue;
                    for (int k = 0; k < n; k++) { a[Row, k] -= f * a[Col, k]; inv[Row, k] -= f * inv[Col, k]; }
                }
            }
            return inv;
        }
    }
}
