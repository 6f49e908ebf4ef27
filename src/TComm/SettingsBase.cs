/*
 * An empty public class whose only member is a parameterless constructor.
 */
namespace TComm
{
    public class SettingsBase
    {
        public SettingsBase()
        {
        }
    }
}
