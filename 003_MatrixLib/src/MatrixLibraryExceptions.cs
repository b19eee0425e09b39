/*
 * Defines the library's error types, each derived from ApplicationException with a fixed message,
 * except MatrixLibraryExceptions, which takes its message from the caller. Vector throws
 * MatrixNullException when IsEqual cannot read an array's bounds and MatrixDimensionException when
 * vector lengths differ. The other types carry messages for the square, zero-determinant, singular
 * and [3, 1] shape checks.
 */
using System;

namespace Matrix_Lib
{
    /// <summary>
    /// This is the only type here whose message text is chosen where it is thrown.
    /// </summary>
    class MatrixLibraryExceptions : ApplicationException
    {
        public MatrixLibraryExceptions(string message)
            : base(message)
        { }
    }
    class MatrixNullException : ApplicationException
    {
        public MatrixNullException()
            : base("To do this operation, matrix can not be null")
        { }
    }
    class MatrixDimensionException : ApplicationException
    {
        public MatrixDimensionException()
            : base("Dimension of the two matrices not suitable for this operation !")
        { }
    }
    class MatrixNotSquare : ApplicationException
    {
        public MatrixNotSquare()
            : base("To do this operation, matrix must be a square matrix !")
        { }
    }
    class MatrixDeterminentZero : ApplicationException
    {
        public MatrixDeterminentZero()
            : base("Determinent of matrix equals zero, inverse can't be found !")
        { }
    }
    class VectorDimensionException : ApplicationException
    {
        public VectorDimensionException()
            : base("Dimension of matrix must be [3 , 1] to do this operation !")
        { }
    }
    class MatrixSingularException : ApplicationException
    {
        public MatrixSingularException()
            : base("Matrix is singular this operation cannot continue !")
        { }
    }
}
