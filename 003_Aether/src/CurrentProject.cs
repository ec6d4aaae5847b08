namespace Aether
{
    /// <summary>
    /// The project that is open in the window, where it is saved, whether it has unsaved changes,
    /// and the step that the loading thread is on (read by the window to show progress).
    /// </summary>
    public static class CurrentProject
    {
        public static ProjectClass.Project Project = null;
        public static string ProjectLocation = string.Empty;
        public static bool ProjectChanged = false;
        public static string ProjectStatus = string.Empty;
    }
}
