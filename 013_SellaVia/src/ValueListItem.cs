namespace SellaVia
{
    /// <summary>
    /// An item for a list or combo box: shows Text, carries Value.
    /// </summary>
    public class ValueListItem
    {
        public string Text { get; set; }

        public object Value { get; set; }

        public override string ToString()
        {
            return Text;
        }
    }
}
