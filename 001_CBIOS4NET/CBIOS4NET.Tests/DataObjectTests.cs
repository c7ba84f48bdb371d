/*
 * Uses a Partition that is not connected to a box as a plain collection of data objects. Also
 * checks two refusals: connecting to a box opened for no application, and naming an object with
 * more characters than allowed.
 */
using System.Collections.Generic;
using CBIOS4NET;
using Xunit;

namespace CBIOS4NET.Tests
{
    public class DataObjectTests
    {
        [Fact]
        public void DisconnectedPartitionListsFindsRemovesAndClearsObjects()
        {
            Partition partition = new Partition();
            DataObjectRunCounter runs = new DataObjectRunCounter(1, RAM.RAM1, 0) { Name = "runs" };
            DataObjectExpirationDate expiry = new DataObjectExpirationDate(2, RAM.RAM2, 8) { Name = "expiry" };
            DataObjectMemory memory = new DataObjectMemory(3, RAM.RAM3, 16) { Name = "memory" };
            partition.Add(runs);
            partition.Add(expiry);
            partition.Add(memory);

            Assert.Equal(3, partition.Count);
            Assert.False(partition.IsConnected);
            // Objects can be found by name or by position. A name that is not present throws
            // KeyNotFoundException.
            Assert.Same(expiry, partition["expiry"]);
            Assert.Equal(DataObjectType.DOExpirationDate, partition["expiry"].Type);
            Assert.Equal(DataObjectType.DOMemory, partition[2].Type);
            Assert.Throws<KeyNotFoundException>(() => partition["nothing"]);
            // Remove reports success, and the object can no longer be found by name.
            Assert.True(partition.Remove(expiry));
            Assert.Throws<KeyNotFoundException>(() => partition["expiry"]);
            partition.Clear();
            Assert.Equal(0, partition.Count);
        }

        [Fact]
        public void PartitionConnectsOnlyToABoxOpenedForAnApplication()
        {
            CBIOSException e = Assert.Throws<CBIOSException>(() => new Partition().Connect(new Cryptobox()));
            Assert.Equal(CBIOSErrorCode.CBIOS4NETERR_APP_NOT_OPENED, e.ErrorCode);
        }

        [Fact]
        public void NameLongerThanTheBoxHoldsIsRefused()
        {
            DataObjectDWORD value = new DataObjectDWORD(4, RAM.RAM1, 0);
            CBIOSException e = Assert.Throws<CBIOSException>(() => value.Name = new string('n', 17));
            Assert.Equal(CBIOSErrorCode.CBIOS4NETERR_TO_LONG_DO_NAME, e.ErrorCode);
            // A refused name leaves the previous value, here null, in place.
            Assert.Null(value.Name);
        }
    }
}
