namespace HaloMapsManager {
    /// <summary>
    /// The About box (Help > About, F1): the suite's About form from HexTools, under the name that
    /// mainWindow opens.
    /// </summary>
    public class winAbout : HexTools.AboutForm {
    }
}
