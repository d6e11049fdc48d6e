namespace DIN18599P3Calculator
{
    /// <summary>
    /// Interface of the P3 calculator to COM clients. P3Calculator offers its steps to the kernels
    /// only (protected internal) and its consistency checks through the public field
    /// P3Consistency, so the interface itself declares no members.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    public interface IDIN18599P3Calculator
    {
    }
}
