// Stand-in for the CAD host: the namespaces that every file of the stand-in uses. The same
// sources build twice: as Autodesk.AutoCAD.* (AcadHost) and, with BCAD defined, as Teigha.* and
// Bricscad.* (BcadHost).
#if BCAD
global using Teigha.Geometry;
global using Teigha.DatabaseServices;
global using Teigha.Runtime;
global using Bricscad.ApplicationServices;
global using Bricscad.EditorInput;
#else
global using Autodesk.AutoCAD.Geometry;
global using Autodesk.AutoCAD.DatabaseServices;
global using Autodesk.AutoCAD.Runtime;
global using Autodesk.AutoCAD.ApplicationServices;
global using Autodesk.AutoCAD.EditorInput;
#endif
global using System;
global using System.Collections;
global using System.Collections.Generic;
global using System.Linq;
global using Newtonsoft.Json;
global using Newtonsoft.Json.Linq;

#if BCAD
namespace Teigha.Runtime
#else
namespace Autodesk.AutoCAD.Runtime
#endif
{
    /// <summary>Base of the host's wrapper objects: like the host's, = and &lt;&gt; compare them
    /// by reference, also against Nothing.</summary>
    public abstract class DisposableWrapper : IDisposable
    {
        public static bool operator ==(DisposableWrapper a, DisposableWrapper b) => ReferenceEquals(a, b);
        public static bool operator !=(DisposableWrapper a, DisposableWrapper b) => !ReferenceEquals(a, b);
        public override bool Equals(object obj) => ReferenceEquals(this, obj);
        public override int GetHashCode() => System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(this);
        public virtual void Dispose() { }
    }
}
