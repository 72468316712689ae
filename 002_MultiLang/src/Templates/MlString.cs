using System;
using System.Resources;
using System.Threading;

// Added to the project by the Multi-Language Add-In. ml.ml_string returns the text of a string ID
// in the current UI language from the project's resource file Properties\MultiLang (entries named
// _<ID>), else the text given. The add-in rewrites the SupportedCultures and RootNamespace lines.
// MlRuntime.LanguageChanged tells the forms (ml_UpdateControls) that the UI language has changed.
namespace MultiLang
{
  public static class ml
  {
    public static string[] SupportedCultures = { };
    public static string RootNamespace = "";

    private static ResourceManager mResources;

    public static string ml_string(int StringID, string Text)
    {
      if (mResources == null)
        mResources = new ResourceManager((RootNamespace.Length > 0 ? RootNamespace + "." : "") + "Properties.MultiLang", typeof(ml).Assembly);
      try
      {
        string Translated = mResources.GetString("_" + StringID, Thread.CurrentThread.CurrentUICulture);
        if (Translated != null) return Translated;
      }
      catch (MissingManifestResourceException)
      {
        // No MultiLang resources in the project (yet): the text given is used.
      }
      return Text;
    }
  }
}

namespace MlRuntime
{
  public static class MlRuntime
  {
    /// <summary>Raised after the UI language has changed; forms then call their ml_UpdateControls.</summary>
    public static event Action LanguageChanged;

    public static void OnLanguageChanged()
    {
      if (LanguageChanged != null) LanguageChanged();
    }
  }
}
