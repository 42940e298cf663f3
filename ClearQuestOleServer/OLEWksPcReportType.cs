/*
 * COM enum codes for none, system, user or both report kinds; both (3) equals system (1) OR user
 * (2).
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.InteropServices;

    [Guid("91e53bd0-52df-11d1-8c59-00a0c92337e5")]
    public enum OLEWKSPCREPORTTYPE
    {
        OLEWKSPCBOTHREPORTS = 3,
        OLEWKSPCREPORTSNONE = 0,
        OLEWKSPCSYSTEMREPORTS = 1,
        OLEWKSPCUSERREPORTS = 2
    }
}
