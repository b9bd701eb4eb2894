using System.IO;

namespace IXDADOR
{
    /// <summary>
    /// The resources embedded in the program.
    /// </summary>
    internal static class Resource
    {
        /// <summary>
        /// The short tone played for tasks near their deadline (Resources\tips.wav).
        /// </summary>
        internal static Stream tips
        {
            get { return typeof(Resource).Assembly.GetManifestResourceStream("IXDADOR.tips.wav"); }
        }
    }
}
