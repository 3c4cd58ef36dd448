namespace DranoTo
{
    /// <summary>
    /// How a copy of the program reaches its lock: the Tag2 of RequireClass's
    /// OtherClass.LoadConnectedState (1: the lock is on this machine; 2: on a machine of the
    /// network, whose name is the Tag).
    /// </summary>
    public enum AccessToLock
    {
        MonoConnect = 1,
        MalticonectByNet = 2
    }
}
