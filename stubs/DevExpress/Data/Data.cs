// Stand-in for DevExpress.Data (sort order, unbound columns, selection args, filter criteria) written for this project from its callers.
using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using System.Linq;

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None, Ascending, Descending }
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }

    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; }
        public int ControllerRow { get; }
    }
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);
}

namespace DevExpress.Data.Filtering
{
    /// <summary>A row filter held as a DataView RowFilter expression (the grid applies it to its rows).</summary>
    public class CriteriaOperator
    {
        protected string Expression;
        protected CriteriaOperator() { }
        internal CriteriaOperator(string expression) { Expression = expression; }
        /// <summary>
        /// Parse keeps the text as given without parsing it, so a syntax error only shows where the
        /// grid applies the filter, whereas DevExpress parses the text here and throws on bad
        /// syntax.
        /// </summary>
        public static CriteriaOperator Parse(string text) => string.IsNullOrWhiteSpace(text) ? null : new CriteriaOperator(text);
        static CriteriaOperator Join(string op, CriteriaOperator a, CriteriaOperator b)
        {
            if (ReferenceEquals(a, null)) return b;
            if (ReferenceEquals(b, null)) return a;
            return new CriteriaOperator("(" + a + ") " + op + " (" + b + ")");
        }
        public static CriteriaOperator And(CriteriaOperator a, CriteriaOperator b) => Join("AND", a, b);
        public static CriteriaOperator Or(CriteriaOperator a, CriteriaOperator b) => Join("OR", a, b);
        public override string ToString() => Expression;
        internal static string Literal(object value)
        {
            if (value == null || value is DBNull) return "NULL";
            if (value is bool b) return b ? "true" : "false";
            if (value is string s) return "'" + s.Replace("'", "''") + "'";
            if (value is DateTime d) return "#" + d.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) + "#";
            if (value is Enum) return "'" + value + "'";
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }
    }

    /// <summary>[property] IN (values); no values matches no row.</summary>
    public class InOperator : CriteriaOperator
    {
        public InOperator(string propertyName, IEnumerable values)
        {
            var items = values.Cast<object>().Select(Literal).ToList();
            Expression = items.Count == 0 ? "false" : "[" + propertyName + "] IN (" + string.Join(", ", items) + ")";
        }
    }

    /// <summary>[property] = value.</summary>
    public class BinaryOperator : CriteriaOperator
    {
        public BinaryOperator(string propertyName, object value) { Expression = "[" + propertyName + "] = " + Literal(value); }
    }
}
