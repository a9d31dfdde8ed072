// Stand-in for the sheet layouts that Designer files load from their .resx (resources.GetObject("x.Data")):
// SheetData for a Sheet, TemplateData for a multi-row sheet. Both are [Serializable] with public fields, so a
// .resx can hold one as a binary-serialized object; a blank one (no fields set) or Nothing leaves the sheet as it is.
using System;

namespace GrapeCity.Win.ElTabelle
{
    [Serializable]
    public class SheetData
    {
        public int MaxRows;
        public int MaxColumns;
        public string[] ColumnCaptions;
        public int[] ColumnWidths;
        public string[] DataFields;
        public Editors.GridEditor[] ColumnEditors;
        // How cells are selected (a list to pick a row from selects whole rows); left out, as the sheet has it.
        [System.Runtime.Serialization.OptionalField] public SelectionType? SelectionType;
    }

    [Serializable]
    public class TemplateData
    {
        // The names of the cells of one record, in order; each is also the data column it shows.
        public string[] CellNames;
        public string[] Captions;
        public int[] Widths;
        public Editors.GridEditor[] Editors;
    }
}
