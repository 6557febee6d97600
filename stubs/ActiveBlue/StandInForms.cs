// Stand-in for the ActiveBlue component's own windows: the device lists, the PIN prompt and the
// device properties, each a plain modal form with OK and Cancel.
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace ActiveBlueStandIn
{
	static class StandInForms
	{
		static bool Show(string title, Control body)
		{
			using (var form = new Form { Text = title, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterScreen, MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false })
			{
				var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
				var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Dock = DockStyle.Bottom };
				body.Dock = DockStyle.Fill;
				form.Controls.AddRange(new Control[] { body, ok, cancel });
				form.AcceptButton = ok;
				form.CancelButton = cancel;
				return form.ShowDialog() == DialogResult.OK;
			}
		}

		/// <summary>
		/// The index of the name chosen, -1 for Cancel or no choice.
		/// </summary>
		public static int Choose(string title, IEnumerable<string> names)
		{
			var list = new ListBox();
			list.Items.AddRange(names.ToArray());
			return Show(title, list) ? list.SelectedIndex : -1;
		}

		/// <summary>
		/// The PIN typed, null for Cancel.
		/// </summary>
		public static string AskPin(string deviceName)
		{
			var pin = new TextBox { UseSystemPasswordChar = true };
			return Show("PIN for " + deviceName, pin) ? pin.Text : null;
		}

		public static void Tell(string title, string text)
		{
			Show(title, new Label { Text = text });
		}
	}
}
