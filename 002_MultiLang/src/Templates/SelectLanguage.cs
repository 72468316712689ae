using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Threading;
using System.Windows.Forms;

// Added to the project by the Multi-Language Add-In: lets the user pick the UI language from
// ml.SupportedCultures, makes it the thread's UI culture and raises LanguageChanged.
namespace MultiLang
{
  public class SelectLanguage : Form
  {
    private readonly ListBox lbLanguages = new ListBox();
    private readonly Button btOK = new Button();
    private readonly string SettingsFile = Path.Combine(Application.LocalUserAppDataPath, "SelectLanguage.txt");

    public SelectLanguage()
    {
      Text = "Language";
      FormBorderStyle = FormBorderStyle.FixedDialog;
      StartPosition = FormStartPosition.CenterScreen;
      MinimizeBox = false;
      MaximizeBox = false;
      ClientSize = new Size(240, 200);
      lbLanguages.SetBounds(8, 8, 224, 152);
      lbLanguages.DisplayMember = "NativeName";
      btOK.SetBounds(157, 168, 75, 24);
      btOK.Text = "OK";
      btOK.DialogResult = DialogResult.OK;
      AcceptButton = btOK;
      Controls.AddRange(new Control[] { lbLanguages, btOK });
      foreach (string Name in ml.SupportedCultures)
        lbLanguages.Items.Add(CultureInfo.GetCultureInfo(Name));
    }

    /// <summary>Shows the languages with the last choice selected; OK makes the selection the UI language.</summary>
    public void LoadSettingsAndShow()
    {
      string Saved = File.Exists(SettingsFile) ? File.ReadAllText(SettingsFile).Trim() : Thread.CurrentThread.CurrentUICulture.Name;
      foreach (CultureInfo ci in lbLanguages.Items)
        if (ci.Name == Saved) lbLanguages.SelectedItem = ci;
      if (ShowDialog() == DialogResult.OK && lbLanguages.SelectedItem != null)
      {
        CultureInfo Culture = (CultureInfo)lbLanguages.SelectedItem;
        File.WriteAllText(SettingsFile, Culture.Name);
        SetLanguage(Culture);
      }
    }

    public static void SetLanguage(CultureInfo Culture)
    {
      Thread.CurrentThread.CurrentUICulture = Culture;
      MlRuntime.MlRuntime.OnLanguageChanged();
    }
  }
}
