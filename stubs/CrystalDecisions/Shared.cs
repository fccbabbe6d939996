// Stand-in for the report engine's shared types, a host program that is not rebuilt here.
namespace CrystalDecisions.Shared
{
    public interface IParameterField
    {
        string Name { get; }
    }

    // Only named by the cached reports' ToolboxBitmap attribute.
    public class ExportOptions
    {
    }
}
