/*
 * Checks the shared DebugQueue.Instance: entries added to it come back from GetData in the order
 * they were added and reach DebugAddedEvent listeners, and the queue keeps only the newest 8192
 * entries.
 */
using System.Linq;
using System.Threading;
using CommsCommon;
using Xunit;

public class DebugQueueTests
{
    [Fact]
    public void AddedEntriesComeBackInOrderAndReachListeners()
    {
        var received = new ManualResetEventSlim();
        DebugQueue.DebugAddedDelegate handler = (sender, e) => { if (e.Data == "last") received.Set(); };
        DebugQueue.Instance.DebugAddedEvent += handler;
        try
        {
            DebugQueue.Instance.Add(DebugQueue.DiagDebugType.Status, DebugQueue.DiagSource.Crf, "port", "first");
            DebugQueue.Instance.Add(DebugQueue.DiagDebugType.Error, DebugQueue.DiagSource.Internal, "port", "last");
            // The wait gives the event up to five seconds to arrive after Add has returned.
            Assert.True(received.Wait(5000));

            string[] data = DebugQueue.Instance.GetData().Select(d => d.Data).ToArray();
            // Other tests fill the same queue, so only the last two entries are compared.
            Assert.Equal(new[] { "first", "last" }, data.Skip(data.Length - 2));
        }
        finally
        {
            DebugQueue.Instance.DebugAddedEvent -= handler;
        }
    }

    [Fact]
    public void QueueKeepsOnlyTheNewest8192()
    {
        for (int i = 0; i < 8200; i++)
        {
            DebugQueue.Instance.Add(DebugQueue.DiagDebugType.Diagnostic, DebugQueue.DiagSource.Internal, "fill", i.ToString());
        }
        DebugInfo[] data = DebugQueue.Instance.GetData();
        Assert.Equal(8192, data.Length);
        Assert.Equal("8199", data[data.Length - 1].Data);
        // 8200 adds with room for 8192 drop the oldest eight, "0" to "7", so the first entry left
        // is "8".
        Assert.Equal("8", data[0].Data);
    }
}
