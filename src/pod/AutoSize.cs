namespace pod
{
    /// <summary>pod.cs keeps one of each; it scales its controls itself and calls nothing on them.</summary>
    public class AutoSize { }

    public class tstRtmp { }
}
