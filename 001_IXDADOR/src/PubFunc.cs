using System.Drawing;

namespace IXDADOR
{
    public static class PubFunc
    {
        /// <summary>
        /// The format of the clock and the 期限 column. The column is sorted as text, so the
        /// format runs from the year down to the minute.
        /// </summary>
        public const string pubDataFormat = "yyyy/MM/dd HH:mm";
        /// <summary>
        /// The two colours that rows near their deadline alternate between.
        /// </summary>
        public static readonly Color Color1 = Color.LightPink;
        public static readonly Color Color2 = Color.White;
    }
}
