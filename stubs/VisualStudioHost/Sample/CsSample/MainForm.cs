using System;
using System.Windows.Forms;

namespace CsSample
{
    public partial class MainForm : Form
    {
        public MainForm()
        {
            InitializeComponent();
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            MessageBox.Show("Saved", "C# sample");
        }
    }
}
