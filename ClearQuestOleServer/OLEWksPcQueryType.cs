/*
 * COM enum codes for none, system, user or both query kinds; both (3) equals system (1) OR user
 * (2).
 */
namespace ClearQuestOleServer
{
    using System;
    using System.Runtime.InteropServices;

    [Guid("b670aeb0-edbb-11d0-82b4-00a0c911f0b7")]
    public enum OLEWKSPCQUERYTYPE
    {
        OLEWKSPCBOTHQUERIES = 3,
        OLEWKSPCQUERIESNONE = 0,
        OLEWKSPCSYSTEMQUERIES = 1,
        OLEWKSPCUSERQUERIES = 2
    }
}
