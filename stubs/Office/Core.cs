// Stands in for Microsoft.Office.Core (the Office shared type library): the one enum the code uses.
namespace Microsoft.Office.Core
{
    /// <summary>How an Office host treats macros in files it opens by automation.</summary>
    public enum MsoAutomationSecurity
    {
        msoAutomationSecurityLow = 1,
        msoAutomationSecurityByUI = 2,
        msoAutomationSecurityForceDisable = 3
    }
}
