/*
 * Lists the shader kinds as int-backed values, numbered in declaration order starting from Shader
 * at zero.
 */
namespace Aether.ProjectClass
{
    #region Enums
    public enum ShaderType : int
    {
        Shader, Shader_Environment, Shader_Model, Shader_Transparent_Chicago,
        Shader_Transparent_Chicago_Extended, Shader_Transparent_Generic, Shader_Transparent_Glass,
        Shader_Transparent_Meter, Shader_Transparent_Plasma, Shader_Transparent_Water
    }
    #endregion
}
