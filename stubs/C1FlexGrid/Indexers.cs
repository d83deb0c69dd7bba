// Stands in for the ComponentOne FlexGrid (C1.Win.C1FlexGrid.Classic): objects behind the parameterised properties,
// so that VB can write both grid.TextMatrix(r, c) = v and grid.get_TextMatrix(r, c).
using System;

namespace C1.Win.C1FlexGrid.Classic
{
    public sealed class RowColIndexer<T>
    {
        private readonly Func<int, int, T> _get;
        private readonly Action<int, int, T> _set;
        internal RowColIndexer(Func<int, int, T> get, Action<int, int, T> set) { _get = get; _set = set; }
        public T this[int row, int col] { get => _get(row, col); set => _set(row, col, value); }
    }

    public sealed class IndexIndexer<T>
    {
        private readonly Func<int, T> _get;
        private readonly Action<int, T> _set;
        internal IndexIndexer(Func<int, T> get, Action<int, T> set) { _get = get; _set = set; }
        public T this[int index] { get => _get(index); set => _set(index, value); }
    }

    public sealed class CellIndexer
    {
        private readonly C1FlexGridClassic _g;
        internal CellIndexer(C1FlexGridClassic g) { _g = g; }
        public object this[CellPropertySettings setting, int row, int col]
        {
            get => _g.get_Cell(setting, row, col);
            set => _g.set_Cell(setting, row, col, value);
        }
        public object this[CellPropertySettings setting, int row1, int col1, int row2, int col2]
        {
            get => _g.get_Cell(setting, row1, col1, row2, col2);
            set => _g.set_Cell(setting, row1, col1, row2, col2, value);
        }
    }
}
