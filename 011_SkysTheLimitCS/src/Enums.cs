/// <summary>
/// The Keys a Hot Key Can Be (beside SetData, outside the namespace)
/// <para>Each value is the key's virtual-key code, the number the settings file holds</para>
/// </summary>
public enum KeyMap
{
    F5 = 0x74,
    F6 = 0x75,
    F7 = 0x76,
    F8 = 0x77,
    F9 = 0x78,
    F10 = 0x79,
    F11 = 0x7A
}

namespace SkysTheLimitCS
{
    public enum Gender
    {
        Alien
    }

    /// <summary>
    /// Exit Codes of HookInitialize
    /// </summary>
    public enum PatchResult
    {
        Success,
        Error,
        Cancelled,
        TooSlow,
        Jcap
    }
}
