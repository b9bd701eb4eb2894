using System;

namespace IXDADOR
{
    /// <summary>
    /// One task: its deadline, text (内容), type (種類) and flag (0 pending, 1 成功, 2 失敗, 3 消去).
    /// A struct, so that one variable can be filled and added again for every row.
    /// </summary>
    public struct rowStruct
    {
        public DateTime datetime;
        public string text;
        public string type;
        public int flg;
    }
}
