using System;

namespace TalvoVo.BimLink.Geom3d
{
    /// <summary>
    /// Points sort by X, then Y, then Z; (1,5,0) sorts before (2,0,0).
    /// </summary>
    public class ClassPoint3D:IComparable
    {
        #region Static members

        /// <summary>
        /// Double.Epsilon squared underflows in double arithmetic, so this value is 0.0 at run
        /// time.
        /// </summary>
        public static readonly double EPSILON_SQUARED = Double.Epsilon * Double.Epsilon;

        /// <summary>
        /// An arbitrary number to use as an initial seed when calculating hash codes.
        /// </summary>
        public static readonly int HASH_SEED;
        #endregion Static members
        #region Fields
        
        /// <summary>
        /// The fields are public and mutable, and they default to 0.
        /// </summary>
        public double X = 0;

        
        public double Y = 0;

        
        public double Z = 0;
	
	 
        #endregion Point3D_ Fields
        #region Methods
        /// <summary>
        /// Implements the comparison operator.
        /// </summary>
        /// 
        /// <param name="obj">The object to compare.</param>
        /// 
        /// <returns>
        /// Zero if equal, less than zero if less than, greater than zero if greater than.
        /// </returns>
        public int CompareTo(object obj)
        {
            // Null, and any object that is not a ClassPoint3D, both give 1, so every point sorts
            // after them.
            ClassPoint3D other = obj as ClassPoint3D;
            if (ReferenceEquals(other, null))
                return 1;
            // double.CompareTo treats NaN as equal to NaN and lower than every number, which keeps
            // the ordering total.
            int result = X.CompareTo(other.X);
            if (result != 0)
                return result;
            result = Y.CompareTo(other.Y);
            if (result != 0)
                return result;
            return Z.CompareTo(other.Z);
        }
        #endregion Methods
        #region Constructors
        /// <summary>
        /// Implements a default Point3D objecte constructor.
        /// </summary>
        public ClassPoint3D()
        {

        }

        /// <summary>
        /// Implements a copy Point3D objecte constructor.
        /// </summary>
        public ClassPoint3D(ClassPoint3D Point)
        {
            // Copies the three values. A null argument throws NullReferenceException.
            this.X = Point.X;
            this.Y = Point.Y;
            this.Z = Point.Z;
        }

        /// <summary>
        /// Implements a Point3D objecte constructor.
        /// </summary>
        public ClassPoint3D(double X, double Y)
        {
            // Z keeps its field default of 0.
            this.X = X;
            this.Y = Y;
        }

        /// <summary>
        /// Implements a Point3D objecte constructor.
        /// </summary>
        public ClassPoint3D(double X, double Y, double Z)
        {
            this.X= X;
            this.Y = Y;
            this.Z = Z;
        }

        #endregion Constructors
        #region Methods

        /// <summary>
        /// Translate this Point3D object in space.
        /// </summary>
        /// 
        /// <param name="X">Translation in x-axis.</param>
        /// <param name="Y">Translation in y-axis.</param>
        /// <param name="Z">Translation in z-axis.</param>
        public virtual void Translate(double X, double Y, double Z)
        {
            // Changes this instance in place, and every holder of the same reference sees the
            // move.
            this.X += X;
            this.Y += Y;
            this.Z += Z;
        }

        /// <summary>
        /// Zero this Point3D object.
        /// Convenience function to set X = Y = Z = <see cref="C:0.0"/>.
        /// </summary>
        public void Zero()
        {
            // Plain assignment with no allocation, so existing references stay valid.
            this.X = 0; ;
            this.Y = 0; ;
            this.Z = 0; ;
        }
        #endregion Methods
        #region Operator Methods

        /// <summary>
        /// Plus operator providing addition of two Point3D objects.
        /// </summary>
        /// 
        /// <param name="p1">Addends.</param>
        /// <param name="p2">Addends.</param>
        public static ClassPoint3D operator+(ClassPoint3D p1, ClassPoint3D p2)
        {
            // Returns a new point and leaves both operands unchanged. A null operand throws
            // NullReferenceException.
            return new ClassPoint3D(p1.X + p2.X, p1.Y + p2.Y, p1.Z + p2.Z);
        }

        /// <summary>
        /// Minus operator providing subtraction of two Point3D objects.
        /// </summary>
        /// 
        /// <param name="p1">Minuend.</param>
        /// <param name="p2">Subtrahend.</param>
        public static ClassPoint3D operator-(ClassPoint3D p1, ClassPoint3D p2)
        {
            return new ClassPoint3D(p1.X - p2.X, p1.Y - p2.Y, p1.Z - p2.Z);
        }

        /// <summary>
        /// Equality operator comparing equality of two Point3D objects.
        /// </summary>
        public static bool operator==(ClassPoint3D p1, ClassPoint3D p2)
        {
            // Identical references, including two nulls, compare equal before any field is read.
            if (ReferenceEquals(p1, p2))
                return true;
            if (ReferenceEquals(p1, null) || ReferenceEquals(p2, null))
                return false;
            // Exact floating-point comparison, so 0.1 + 0.2 and 0.3 compare unequal. A point
            // holding NaN is unequal to a separate copy of itself, although CompareTo returns 0
            // for that pair.
            return p1.X == p2.X && p1.Y == p2.Y && p1.Z == p2.Z;
        }
        /// <summary>
        /// Inequality operator comparing equality of two Point3D objects.
        /// </summary>
        public static bool operator!=(ClassPoint3D p1, ClassPoint3D p2)
        {
            // Defined through == so that the two operators always agree.
            return !(p1 == p2);
        }

        #endregion Operator Methods

    }
}
