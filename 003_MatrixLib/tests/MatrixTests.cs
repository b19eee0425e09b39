/*
 * Pins down the matrix and vector behaviour with xUnit facts: sums and shapes, copy independence,
 * vector access and equality, a hand-worked inverse, and the exception thrown for each broken
 * precondition.
 */
using Matrix_Lib;
using Xunit;

public class MatrixTests
{
    [Fact]
    public void SumsAndShapesFollowRowsAndColumns()
    {
        var m = new Matrix(new double[,] { { 1, 2, 3 }, { 4, 5, 6 } });
        // Column sums add down the rows (1+4, 2+5, 3+6); row sums add across (1+2+3, 4+5+6).
        Assert.Equal(new[] { 5.0, 7, 9 }, Matrix.ColSum(m).toArray);
        Assert.Equal(new[] { 6.0, 15 }, m.RowSum().toArray);
        var col = new Vector(new[] { 1.0, 2 }).toColMatrix();
        Assert.Equal(2, col.NoRows);
        Assert.Equal(1, col.NoCols);
        var d = new Vector(new[] { 3.0, 4 }).diag();
        Assert.Equal(4, d[1, 1]);
        Assert.Equal(0, d[0, 1]);
        var empty = new Matrix(0, 0);
        // A 0x0 matrix gives an empty vector instead of throwing.
        Assert.Equal(0, Matrix.ColSum(empty).Count);
    }

    [Fact]
    public void CloneIsIndependent()
    {
        var m = new Matrix(1, 1);
        var c = m.Clone();
        c[0, 0] = 5;
        Assert.Equal(0, m[0, 0]);
    }

    [Fact]
    public void CompReadsAndWritesTheVector()
    {
        var v = new Vector(2);
        v.Comp[1] += 3;
        Assert.Equal(3, v[1]);
    }

    [Fact]
    public void VectorsWithEqualValuesAreEqualAndNullIsNot()
    {
        var a = new Vector(new[] { 1.0, 2 });
        var b = new Vector(new[] { 1.0, 2 });
        Assert.True(a.Equals(b));
        Assert.False(a == null);
        Assert.True(a != null);
    }

    [Fact]
    public void InverseOfHandWorkedMatrix()
    {
        // Determinant 4*6 - 7*2 = 10, so the inverse is {{6,-7},{-2,4}} divided by 10; the last
        // argument compares to 12 decimal places.
        var inv = Matrix.Inverse(new Matrix(new double[,] { { 4, 7 }, { 2, 6 } }));
        Assert.Equal(0.6, inv[0, 0], 12);
        Assert.Equal(-0.7, inv[0, 1], 12);
        Assert.Equal(-0.2, inv[1, 0], 12);
        Assert.Equal(0.4, inv[1, 1], 12);
        var id = inv * new Matrix(new double[,] { { 4, 7 }, { 2, 6 } });
        Assert.Equal(1, id[1, 1], 12);
    }

    [Fact]
    public void BrokenRulesThrowTheLibrarysExceptions()
    {
        // The second row is twice the first, so elimination finds no usable pivot; 2x3 times 2x3
        // fails below because 3 columns meet 2 rows.
        Assert.Throws<MatrixSingularException>(() => Matrix.Inverse(new Matrix(new double[,] { { 1, 2 }, { 2, 4 } })));
        Assert.Throws<MatrixNotSquare>(() => Matrix.Inverse(new Matrix(2, 3)));
        Assert.Throws<MatrixDimensionException>(() => new Matrix(2, 3) * new Matrix(2, 3));
        Assert.Throws<MatrixDimensionException>(() => new Matrix(2, 3) - new Matrix(3, 2));
        Assert.Throws<MatrixNullException>(() => new Matrix(null));
    }
}
