/*
 * Wraps a double array as a one-dimensional vector with element-wise arithmetic, comparison within
 * a 1e-14 tolerance, resizing, and conversion to Matrix rows, columns or diagonals. The array is
 * private, but Comp and toArray hand out the live array, so writes through them change the vector.
 * Static operations and operators allocate a new result. The instance Add, Subtract and
 * ReDimPreserve methods and the Count setter mutate or replace the stored array in place. Length
 * mismatches throw MatrixDimensionException.
 */
using System;

namespace Matrix_Lib
{
    [Serializable]
    public class Vector
    {
        /// <summary>
        /// This is the backing store: its length is the vector's length, and every member reads or
        /// writes it directly.
        /// </summary>
        private double[] in_Vect;

        // public constructors 
        public Vector(int noRows)
        {
            in_Vect = new double[noRows];
        }
        public Vector(double[] Vect)
        {
            // The array is copied, so later changes to the caller's array do not reach this
            // vector.
            in_Vect = (double[])Vect.Clone();
        }


        // public methods
        public double this[int Row]
        {
            get
            {
                // Negative indices count from the end, so with 4 elements index -1 becomes 3.
                // Indices below -Length, or at Length and above, still fail in the array access.
                if (Row < 0) { Row += in_Vect.Length; }
                return in_Vect[Row];
            }
            set
            {
                if (Row < 0) { Row += in_Vect.Length; }
                in_Vect[Row] = value;
            }
        }
        /// <summary>
        /// The internal array itself, so Comp(i) reads and writes element i.
        /// </summary>
        public double[] Comp
        {
            get { return in_Vect; }
        }
        public Vector Clone()
        {
            // This goes through the array constructor, which copies, so the clone shares no
            // storage with this vector.
            return new Vector(in_Vect);
        }

        public int Count
        {
            get { return in_Vect.Length; }
            // Setting Count discards every value and leaves a zero-filled array of the new length;
            // ReDimPreserve is the member that keeps existing values.
            set { in_Vect = new double[value]; }
        }
        public double[] toArray
        {
            // Like Comp, this returns the live array, not a copy.
            get { return in_Vect; }
        }
        public Matrix toRowMatrix()
        {
            // Builds a 1 x n matrix in which element i goes to column i.
            Matrix tmpMat = new Matrix(1, in_Vect.Length);

            for (int i = 0; i < in_Vect.Length; i++) tmpMat[0, i] = in_Vect[i];

            return tmpMat;
        }
        public Matrix toColMatrix()
        {
            return new Matrix(Matrix.OneD_2_TwoD(in_Vect));
        }

        public static bool IsEqual(double[] Vect1, double[] Vect2)
        {
            int ub1, ub2;

            try
            {
                // GetUpperBound on a null array throws, and the catch turns that, or any other
                // failure here, into MatrixNullException.
                ub1 = Vect1.GetUpperBound(0);
                ub2 = Vect2.GetUpperBound(0);
            }
            catch
            {
                throw new MatrixNullException();
            }
            
            // Lengths must match: comparing a 3-element array with a 4-element one throws instead
            // of returning false.
            if (ub1 != ub2) throw new MatrixDimensionException();

            for (int i = 0; i <= ub1; i++)
            {
                // Elements count as equal when they differ by at most 1e-14 in absolute terms, so
                // 1.0 and 1.0 + 1e-15 match. The tolerance does not scale with the size of the
                // values.
                if (Math.Abs(Vect1[i] - Vect2[i]) > 1e-14) return false;
            }
            return true;
        }
        public static bool IsEqual(Vector Vect1, Vector Vect2)
        {
            return (IsEqual(Vect1.in_Vect, Vect2.in_Vect));
        }
        public static bool operator ==(Vector Vect1, Vector Vect2)
        {
            // The reference check comes first, so two nulls compare equal; a single null gives
            // false before IsEqual is reached.
            if (ReferenceEquals(Vect1, Vect2)) return true;
            if (ReferenceEquals(Vect1, null) || ReferenceEquals(Vect2, null)) return false;
            return (IsEqual(Vect1.in_Vect, Vect2.in_Vect));
        }
        public static bool operator !=(Vector Vect1, Vector Vect2)
        {
            return !(Vect1 == Vect2);
        }
        public override bool Equals(object obj)
        {
            try
            {
                // A failed cast or a length mismatch inside IsEqual end up
                // here as false instead of an exception.
                return (this == (Vector)(obj)); 
            }
            catch
            {
                return false;
            }
        }
        public bool Equals(Vector obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            // Routing through Equals(object) means a length mismatch yields false here rather than
            // an exception.
            return ReferenceEquals(this, obj) || Equals((object)obj);
        }

        //Scalar operations
        public static double[] Reciprocal(double[] Vect)
        {
            int ub1;

            // The upper bound plus one is the element count, so a 3-element input has upper bound
            // 2 and a count of 3.
            ub1 = Vect.GetUpperBound(0) + 1;

            double[] tempVect = new double[ub1];
            for (int Row = 0; Row < ub1; Row++)
            {

                
                    // A zero element gives an infinity from IEEE division, for example 1.0 / 0.0
                    // is PositiveInfinity.
                    try { tempVect[Row] = 1.0 / Vect[Row]; }
                    catch { tempVect[Row] = Double.PositiveInfinity; }
                

            }
            return tempVect;

        }
        public static Vector Reciprocal(Vector Vect)
        {
            return new Vector(Reciprocal(Vect.in_Vect));
        }
        public static Vector ScalarDivide(Vector Num, Vector Denom)
        {
            // The quotient is taken element by element. A zero denominator yields an infinity, or
            // NaN for 0 / 0, from floating-point division.
            if (Num.Count != Denom.Count) throw new MatrixDimensionException();
            Vector csResult = new Vector(Num.Count);
            for (int Row = 0; Row < csResult.Count; Row++)
            {

                
                    try { csResult[Row] = Num[Row] / Denom[Row]; }
                    catch { csResult[Row] = Double.PositiveInfinity; }
                

            }
            return csResult;

        }
        public static Vector ScalarDivide(Vector Vect, Double Denom)
        {
            Vector csResult = new Vector(Vect.Count);
            for (int Row = 0; Row < csResult.Count; Row++)
            {
                // Every element is divided by the same scalar; a Denom of 0 gives infinities or
                // NaN, not an exception.
                csResult[Row] = Vect[Row] / Denom;
            }
            return csResult;
        }
        public static Vector operator /(Vector Vect, Double Denom)
        {
            return ScalarDivide(Vect, Denom);
        }
        public static Vector operator /(Vector Vect, Vector Denom)
        {
            return ScalarDivide(Vect, Denom);
        }
        /// <summary>
        /// This is the element-wise product, not a dot product: [1, 2] * [3, 4] gives [3, 8].
        /// </summary>
        public static Vector ScalarMultiply(Vector V1, Vector V2)
        {
            if (V1.Count != V2.Count) throw new MatrixDimensionException();
            Vector cOut = new Vector(V1.Count);
            for (int Row = 0; Row < cOut.Count; Row++)
            {
                cOut[Row] = V1[Row] * V2[Row];
            }
            return cOut;
        }
        public static Vector operator *(Vector V1, Vector V2)
        {
            return ScalarMultiply(V1, V2);
        }

        
        public static Double sum(Vector vect)
        {
            Double d = 0;
            // An empty vector sums to 0.
            for (int i = 0; i < vect.Count; i++) d += vect[i];
            return d;
        }
        
      

        // overridden operators
        public static Vector Add(Vector v1, Vector v2)
        {
            if (v1.Count != v2.Count) throw new MatrixDimensionException();
            Vector cResult = new Vector(v1.Count);
            for (int Row = 0; Row < v1.Count; Row++)
            {
                cResult[Row] = v1[Row] + v2[Row];
            }
            return cResult;
        }
        public static Vector operator +(Vector v1, Vector v2)
        {
            return Add(v1, v2);
        }
        public static Vector Add(Vector v1, double d)
        {
            Vector cResult = new Vector(v1.Count);
            // Adds d to every element, so [1, 2] + 0.5 gives [1.5, 2.5].
            for (int Row = 0; Row < v1.Count; Row++) cResult[Row] = v1[Row] + d;
            return cResult;
        }
        public static Vector operator +(Vector v1, double d)
        {
            return Add(v1, d);
        }
        public void Add(Vector v2)
        {
            if (in_Vect.Length != v2.Count) throw new MatrixDimensionException();
            // This changes the stored array in place, and callers still holding the array from
            // Comp or toArray see the change.
            for (int i = 0; i < in_Vect.Length; i++) in_Vect[i] += v2[i];

        }
        public void ReDimPreserve(int Elems)
        {
            double[] temp = new double[Elems];
            // Copies min(old length, Elems) elements. Growing from 3 to 5 keeps three values and
            // pads two zeros; shrinking to 2 drops the last value.
            for (int Col = 0, Max = Math.Min(Elems, in_Vect.GetUpperBound(0) + 1); Col < Max; Col++)
            {
                temp[Col] = in_Vect[Col];

            }
            in_Vect = temp;
        }
        public static Vector ReDimPreserve(Vector vect, int Elems)
        {
            // Unlike the instance overload, this leaves vect untouched and returns a new Vector,
            // whose constructor copies temp again.
            double[] temp = new double[Elems];
            for (int Col = 0, Max = Math.Min(Elems, vect.Count); Col < Max; Col++)
            {
                temp[Col] = vect[Col];

            }
            return new Vector(temp);
        }

        public static Vector Subtract(Vector v1, Vector v2)
        {
            if (v1.Count != v2.Count) throw new MatrixDimensionException();
            Vector cResult = new Vector(v1.Count);
            for (int Row = 0; Row < v1.Count; Row++)
            {
                cResult[Row] = v1[Row] - v2[Row];
            }
            return cResult;
        }
        public static Vector operator -(Vector v1, Vector v2)
        {
            return Subtract(v1, v2);
        }

        public void Subtract(Vector v2)
        {
            if (in_Vect.Length != v2.Count) throw new MatrixDimensionException();
            // This is the in-place counterpart of Subtract(v1, v2) and mutates the shared array
            // like Add(Vector).
            for (int i = 0; i < in_Vect.Length; i++) in_Vect[i] -= v2[i];

        }

        public Matrix diag()
        {
            // The stored array is passed to Matrix.diag, and the result is wrapped in a new
            // Matrix.
            return new Matrix(Matrix.diag(in_Vect));
        }



        public override int GetHashCode()
        {
            // Equal vectors (within IsEqual's tolerance) always have the same length.
            return (in_Vect != null ? in_Vect.Length : 0);
        }

       
    }
}
