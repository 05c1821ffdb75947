using System.Linq;
using GC = Bricscad.ApplicationServices;
using GE = Teigha.DatabaseServices;

namespace BrimeBex
{
    /// <summary>
    /// A drawing's database as seen through one transaction: its open document, its layouts and
    /// its layers.
    /// </summary>
    public class AcadDrawing
    {
        private readonly GE.Database database;
        private readonly GE.Transaction transaction;

        public AcadDrawing(GE.Database data, GE.Transaction tran)
        {
            database = data;
            transaction = tran;
        }

        /// <summary>The open document whose database this is; null when the drawing is not open in
        /// the editor.</summary>
        public GC.Document Document =>
            GC.Application.DocumentManager.Cast<GC.Document>().FirstOrDefault(document => document.Database == database);

        public GE.DBDictionary Layouts(GE.OpenMode mode) => (GE.DBDictionary)transaction.GetObject(database.LayoutDictionaryId, mode);

        public GE.LayerTable Layers(GE.OpenMode mode) => (GE.LayerTable)transaction.GetObject(database.LayerTableId, mode);
    }
}
