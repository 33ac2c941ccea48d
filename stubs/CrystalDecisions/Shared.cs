// Stand-in for CrystalDecisions.Shared.ExportOptions and RequestContext of the Crystal Reports runtime: the code names
// these types only (a toolbox bitmap owner and a parameter type), so they have no members.
namespace CrystalDecisions.Shared
{
    public class ExportOptions
    {
    }

    public class RequestContext
    {
    }
}
