/*
 * Holds the German word forms for one domain term (singular cases, plural, definite and indefinite
 * articles, endings and a menu label) as public fields, and builds ready-made phrases from them.
 * Each field also has a short alias property that reads and writes the same field. A change
 * through either name shows in both and in the derived phrases, which are rebuilt on every read.
 */
using System;

namespace Priderex.TelteVex.Config
{
  public class Token
  {
    /// <summary>
    /// Defaults to true, so a term is visible unless configured otherwise.
    /// </summary>
    private bool m_Visible = true;

    public string SingularNominative;
    public string SingularDative;
    public string SingularAccusative;
    public string PluralNominative;
    public string ArticleNominative;
    public string ArticleDative;
    public string ArticleAccusative;
    public string IndefiniteNominative;
    public string IndefiniteAccusative;
    public string EndingNominative;
    public string EndingAccusative;
    public string MenuText;

    public Token(string singularNominative, string singularDative, string singularAccusative, string pluralNominative, 
      string articleNominative, string articleDative, string articleAccusative, string indefiniteNominative, string indefiniteAccusative, 
      string endingNominative, string endingAccusative, string menuText)
    {
      SingularNominative = singularNominative;
      SingularDative = singularDative;
      SingularAccusative = singularAccusative;
      PluralNominative = pluralNominative;
      ArticleNominative = articleNominative;
      ArticleDative = articleDative;
      ArticleAccusative = articleAccusative;
      IndefiniteNominative = indefiniteNominative;
      IndefiniteAccusative = indefiniteAccusative;
      EndingNominative = endingNominative;
      EndingAccusative = endingAccusative;
      MenuText = menuText;
    }

    /// <summary>
    /// Puts K in front of the indefinite article: eine gives Keine Verordnung vorhanden., and ein
    /// gives Kein Patient vorhanden.
    /// </summary>
    public string EmptyText { get { return "K" + IndefiniteNominative + " " + SingularNominative + " vorhanden."; } }

    /// <summary>
    /// Capitalises the definite article's first letter, so die plus Verordnung gives Die
    /// Verordnung; an empty ArticleNominative makes Substring(0, 1) throw.
    /// </summary>
    public string Full1 { get { return ArticleNominative.Substring(0, 1).ToUpper() + ArticleNominative.Substring(1) + " " + SingularNominative; } }

    /// <summary>
    /// Uses the accusative forms, so einen plus Patienten gives Bitte wählen Sie einen Patienten
    /// aus, with no closing period.
    /// </summary>
    public string NullText { get { return "Bitte wählen Sie " + IndefiniteAccusative + " " + SingularAccusative + " aus"; } }

    public bool Visible { get => m_Visible; set => m_Visible = value; }

    // The short names the callers use: the config.ini keys of each form (A3 has no key).
    public string S1 { get => SingularNominative; set => SingularNominative = value; }
    public string S3 { get => SingularDative; set => SingularDative = value; }
    public string S4 { get => SingularAccusative; set => SingularAccusative = value; }
    public string P1 { get => PluralNominative; set => PluralNominative = value; }
    public string A1 { get => ArticleNominative; set => ArticleNominative = value; }
    public string A3 { get => ArticleDative; set => ArticleDative = value; }
    public string A4 { get => ArticleAccusative; set => ArticleAccusative = value; }
    public string U1 { get => IndefiniteNominative; set => IndefiniteNominative = value; }
    public string U4 { get => IndefiniteAccusative; set => IndefiniteAccusative = value; }
    public string E1 { get => EndingNominative; set => EndingNominative = value; }
    public string E4 { get => EndingAccusative; set => EndingAccusative = value; }
    public string M1 { get => MenuText; set => MenuText = value; }
  }
}
