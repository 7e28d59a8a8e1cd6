/*
 * Checks the MSComm control array through its public calls: each test builds a fresh array and
 * AxMSComm members, then asserts index lookups both ways, which controls it extends, how
 * ResetIndex undoes SetIndex, and that a member's OnComm reaches the array's handler.
 */
using System;
using System.Windows.Forms;
using AxMSCommLib;
using Xunit;

public class AxMSCommArrayTests
{
    [Fact]
    public void IndexesComeBackByGetIndexAndTheIndexer()
    {
        var array = new AxMSCommArray.AxMSCommArray();
        AxMSComm port0 = new AxMSComm(), port1 = new AxMSComm();
        // Index 1 goes in before index 0, so the asserts show that lookups follow the given index
        // and not the order of the SetIndex calls.
        array.SetIndex(port1, 1);
        array.SetIndex(port0, 0);
        Assert.Equal(1, array.GetIndex(port1));
        Assert.Same(port0, array[0]);
        Assert.Same(port1, array[1]);
    }

    [Fact]
    public void ExtendsOnlyAxMSCommControls()
    {
        var array = new AxMSCommArray.AxMSCommArray();
        Assert.True(array.CanExtend(new AxMSComm()));
        Assert.False(array.CanExtend(new TextBox()));
    }

    [Fact]
    public void ResetIndexTakesAControlOutOfTheArray()
    {
        var array = new AxMSCommArray.AxMSCommArray();
        var port = new AxMSComm();
        Assert.False(array.ShouldSerializeIndex(port));
        array.SetIndex(port, 2);
        Assert.True(array.ShouldSerializeIndex(port));
        array.ResetIndex(port);
        Assert.False(array.ShouldSerializeIndex(port));
    }

    [Fact]
    public void OnCommOfAMemberIsRaisedAsTheArraysWithTheMemberAsSender()
    {
        var array = new AxMSCommArray.AxMSCommArray();
        object sender = null;
        array.OnComm += (s, e) => sender = s;
        AxMSComm port0 = new AxMSComm(), port1 = new AxMSComm();
        array.SetIndex(port0, 0);
        array.SetIndex(port1, 1);
        // RaiseOnComm raises the member's own OnComm with the member as sender, as the control's
        // event sink would.
        port1.RaiseOnComm(EventArgs.Empty);
        Assert.Same(port1, sender);
        Assert.Equal(1, array.GetIndex((AxMSComm)sender));
    }
}
