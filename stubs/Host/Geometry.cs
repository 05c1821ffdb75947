// Stand-in for the CAD host: points, vectors and matrices, computed for real. In a drawing file a
// point or vector is written as an array of its coordinates, [x, y, z] or [x, y].
#if BCAD
namespace Teigha.Geometry
#else
namespace Autodesk.AutoCAD.Geometry
#endif
{
    [JsonConverter(typeof(CoordinatesConverter))]
    public struct Point2d
    {
        public Point2d(double x, double y) { X = x; Y = y; }
        public double X { get; }
        public double Y { get; }
        public override string ToString() => $"({X:0.####},{Y:0.####})";
    }

    [JsonConverter(typeof(CoordinatesConverter))]
    public struct Vector3d
    {
        public Vector3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; }
        public double Y { get; }
        public double Z { get; }
        public static Vector3d ZAxis => new Vector3d(0, 0, 1);
        public double Length => Math.Sqrt(X * X + Y * Y + Z * Z);
        public Vector3d GetNormal() => this / Length;
        public Vector3d CrossProduct(Vector3d v) => new Vector3d(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X);
        public static Vector3d operator /(Vector3d v, double d) => new Vector3d(v.X / d, v.Y / d, v.Z / d);
        public override string ToString() => $"({X:0.####},{Y:0.####},{Z:0.####})";
    }

    [JsonConverter(typeof(CoordinatesConverter))]
    public struct Point3d
    {
        public Point3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; }
        public double Y { get; }
        public double Z { get; }
        public static Point3d Origin => new Point3d(0, 0, 0);
        public Point3d Add(Vector3d v) => new Point3d(X + v.X, Y + v.Y, Z + v.Z);
        public Point3d TransformBy(Matrix3d m) => m.Apply(X, Y, Z, 1);
        public Vector3d GetVectorTo(Point3d p) => p - this;
        public static Vector3d operator -(Point3d a, Point3d b) => new Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public override string ToString() => $"({X:0.####},{Y:0.####},{Z:0.####})";
    }

    /// <summary>A 4x4 transform, row by row; the default value is all zeros, as the host's.</summary>
    public struct Matrix3d
    {
        private readonly double[] e;
        private Matrix3d(double[] elements) { e = elements; }
        private double this[int r, int c] => e == null ? 0 : e[r * 4 + c];

        public static Matrix3d Displacement(Vector3d v) =>
            new Matrix3d(new double[] { 1, 0, 0, v.X, 0, 1, 0, v.Y, 0, 0, 1, v.Z, 0, 0, 0, 1 });

        /// <summary>Rotation by angle (radians, counter-clockwise) about axis through center.</summary>
        public static Matrix3d Rotation(double angle, Vector3d axis, Point3d center)
        {
            var u = axis.GetNormal();
            double c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c;
            var r = new Matrix3d(new double[]
            {
                t * u.X * u.X + c, t * u.X * u.Y - s * u.Z, t * u.X * u.Z + s * u.Y, 0,
                t * u.X * u.Y + s * u.Z, t * u.Y * u.Y + c, t * u.Y * u.Z - s * u.X, 0,
                t * u.X * u.Z - s * u.Y, t * u.Y * u.Z + s * u.X, t * u.Z * u.Z + c, 0,
                0, 0, 0, 1
            });
            var toCenter = center - Point3d.Origin;
            return Displacement(toCenter) * r * Displacement(toCenter / -1);
        }

        /// <summary>The plane with this normal to world: its X axis by the arbitrary axis rule,
        /// Y = normal x X, Z the normal.</summary>
        public static Matrix3d PlaneToWorld(Vector3d normal)
        {
            var n = normal.GetNormal();
            var ax = (Math.Abs(n.X) < 1.0 / 64 && Math.Abs(n.Y) < 1.0 / 64 ? new Vector3d(0, 1, 0) : Vector3d.ZAxis).CrossProduct(n).GetNormal();
            var ay = n.CrossProduct(ax).GetNormal();
            return new Matrix3d(new double[] { ax.X, ay.X, n.X, 0, ax.Y, ay.Y, n.Y, 0, ax.Z, ay.Z, n.Z, 0, 0, 0, 0, 1 });
        }

        public static Matrix3d operator *(Matrix3d a, Matrix3d b)
        {
            var r = new double[16];
            for (int i = 0; i < 4; i++)
                for (int j = 0; j < 4; j++)
                    for (int k = 0; k < 4; k++)
                        r[i * 4 + j] += a[i, k] * b[k, j];
            return new Matrix3d(r);
        }

        /// <summary>this * m: m acts first on a point.</summary>
        public Matrix3d PostMultiplyBy(Matrix3d m) => this * m;

        /// <summary>Gauss-Jordan inversion; a singular matrix throws.</summary>
        public Matrix3d Inverse()
        {
            var a = new double[4, 8];
            for (int i = 0; i < 4; i++)
            {
                for (int j = 0; j < 4; j++) a[i, j] = this[i, j];
                a[i, 4 + i] = 1;
            }
            for (int c = 0; c < 4; c++)
            {
                int p = c;
                for (int r = c + 1; r < 4; r++) if (Math.Abs(a[r, c]) > Math.Abs(a[p, c])) p = r;
                if (Math.Abs(a[p, c]) < 1e-12) throw new InvalidOperationException("eSingularMatrix");
                for (int j = 0; j < 8; j++) { var t = a[c, j]; a[c, j] = a[p, j]; a[p, j] = t; }
                var d = a[c, c];
                for (int j = 0; j < 8; j++) a[c, j] /= d;
                for (int r = 0; r < 4; r++)
                {
                    if (r == c) continue;
                    var f = a[r, c];
                    for (int j = 0; j < 8; j++) a[r, j] -= f * a[c, j];
                }
            }
            var result = new double[16];
            for (int i = 0; i < 4; i++) for (int j = 0; j < 4; j++) result[i * 4 + j] = a[i, 4 + j];
            return new Matrix3d(result);
        }

        internal Point3d Apply(double x, double y, double z, double w) => new Point3d(
            this[0, 0] * x + this[0, 1] * y + this[0, 2] * z + this[0, 3] * w,
            this[1, 0] * x + this[1, 1] * y + this[1, 2] * z + this[1, 3] * w,
            this[2, 0] * x + this[2, 1] * y + this[2, 2] * z + this[2, 3] * w);

        public static bool operator ==(Matrix3d a, Matrix3d b)
        {
            for (int i = 0; i < 16; i++) if (a[i / 4, i % 4] != b[i / 4, i % 4]) return false;
            return true;
        }
        public static bool operator !=(Matrix3d a, Matrix3d b) => !(a == b);
        public override bool Equals(object obj) => obj is Matrix3d m && this == m;
        public override int GetHashCode() => this[0, 3].GetHashCode() ^ this[1, 3].GetHashCode();
    }

    /// <summary>Writes Point2d, Point3d and Vector3d as arrays of coordinates and reads them back.</summary>
    internal class CoordinatesConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType) => true;
        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            var coordinates = value is Point2d p2 ? new[] { p2.X, p2.Y }
                : value is Point3d p ? new[] { p.X, p.Y, p.Z }
                : new[] { ((Vector3d)value).X, ((Vector3d)value).Y, ((Vector3d)value).Z };
            serializer.Serialize(writer, coordinates);
        }
        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            var values = serializer.Deserialize<double[]>(reader);
            return Activator.CreateInstance(objectType, values.Cast<object>().ToArray());
        }
    }
}
