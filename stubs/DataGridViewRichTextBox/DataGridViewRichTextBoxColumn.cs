// Stands in for the outside grid column DataGridViewRichTextBox.DataGridViewRichTextBoxColumn used by
// AddressBookBackupExplorer: its cells show the text of the rich text (RTF) or plain text they hold.
using System.ComponentModel;
using System.Windows.Forms;

namespace DataGridViewRichTextBox
{
	public class DataGridViewRichTextBoxColumn : DataGridViewColumn
	{
		public DataGridViewRichTextBoxColumn() : base(new DataGridViewRichTextBoxCell())
		{
			DefaultCellStyle.WrapMode = DataGridViewTriState.True;
		}
	}

	public class DataGridViewRichTextBoxCell : DataGridViewTextBoxCell
	{
		protected override object GetFormattedValue(object value, int rowIndex, ref DataGridViewCellStyle cellStyle, TypeConverter valueTypeConverter, TypeConverter formattedValueTypeConverter, DataGridViewDataErrorContexts context)
		{
			string text = value as string;
			if (text != null && text.StartsWith(@"{\rtf"))
			{
				using (RichTextBox box = new RichTextBox())
				{
					box.Rtf = text;
					value = box.Text.TrimEnd('\n');
				}
			}
			return base.GetFormattedValue(value, rowIndex, ref cellStyle, valueTypeConverter, formattedValueTypeConverter, context);
		}
	}
}
