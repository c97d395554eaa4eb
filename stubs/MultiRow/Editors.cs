// Stand-in for the InputMan editor enums (GrapeCity.Win.Editors) that 068's designers assign to WeldeVio
// Integer properties; not the vendor's code. Values are WeldeVio's codes: TextMode 0 text / 1 numeric / 2 date,
// FractionType as the sibling designers write it (round 1), SplitMode 0 none / 1 split, PressSearchMode 0 none / 1 search.
namespace GrapeCity.Win.Editors
{
    public enum TextMode { Default = 0, String = 0, Numeric = 1, Number = 1 }
    public enum TextModeConstants { Normal = 0 }
    public enum FpFractionType { Round = 1 }
    public enum SplitModeConstants { Split = 1 }
    public enum ButtonPressModeConstants { Normal = 0 }
}

namespace GrapeCity.Win.Editors.Fields
{
    public enum TextMode { None = 0 }
}
