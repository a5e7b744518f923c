/*
 * Checks the model layer's change notification, object copying, edit rollback and conversion of
 * database values, each on a small object built inside the test. Holder is a minimal ModelBase
 * subclass, so SetValue can be watched without any real entity.
 */
using System.Collections.Generic;
using System.ComponentModel;
using Model;
using Xunit;

namespace CsTests
{
    public class ModelTests
    {
        private class Holder : ModelBase<Holder>
        {
            private string _name;
            /// <summary>
            /// SetValue gets the field by ref and the property name as a string, and the event
            /// carries that string, so renaming the property means changing the string too.
            /// </summary>
            public string Name { get { return _name; } set { SetValue(ref _name, value, "Name"); } }
        }

        [Fact]
        public void SetValue_RaisesPropertyChangedOnlyWhenTheValueChanges()
        {
            var holder = new Holder();
            var raised = new List<string>();
            // The handler records every event name, so both repeated and missing notifications
            // show in the list.
            holder.PropertyChanged += (s, e) => raised.Add(e.PropertyName);

            holder.Name = "A";
            // Assigning the same value again must raise nothing, which is why the expected list
            // has two entries: one for A and one for B.
            holder.Name = "A";
            holder.Name = "B";

            Assert.Equal(new[] { "Name", "Name" }, raised);
            Assert.Equal("B", holder.Name);
        }

        [Fact]
        public void Copy_GivesAListWhoseItemsCanBeEditedWithoutTouchingTheSource()
        {
            var source = new List<getClientlisttable> { new getClientlisttable { OOWNCODE = "C1", NSelect = true } };

            // copy must give new item objects, or the edit on copy[0] below would show through in
            // source[0].
            var copy = ListHelper.copy(source);
            copy[0].OOWNCODE = "C2";

            Assert.Equal("C1", source[0].OOWNCODE);
            // NSelect is checked to show that fields other than the edited one came across.
            Assert.True(copy[0].NSelect);
            Assert.NotSame(source[0], copy[0]);
        }

        [Fact]
        public void CopyObject_SetsTheTargetsPropertiesFromTheSource()
        {
            var target = new getClientlisttable { OOWNCODE = "OLD", FIBSACCT = "OLD" };
            var source = new getClientlisttable { OOWNCODE = "NEW", FIBSACCT = null };

            // copyObject takes the target first, and a null in the source overwrites the target's
            // value rather than being skipped, as FIBSACCT shows.
            ListHelper.copyObject(target, source);

            Assert.Equal("NEW", target.OOWNCODE);
            Assert.Null(target.FIBSACCT);
        }

        [Fact]
        public void AddCollection_KeepsTheObjectsInTheOrderGiven()
        {
            var container = new ListContainerObj();
            var rows = new List<string> { "row" };

            container.AddCollection(rows, "param");

            // The array holds the list itself as one element, not its rows, followed by the
            // parameter.
            Assert.Equal(new object[] { rows, "param" }, container.ToArray());
        }

        [Fact]
        public void CancelEdit_PutsBackTheValuesKeptByBeginEdit()
        {
            var entity = new ReceiptRequestEntity { Reqcode = 1, Status = "P" };

            entity.BeginEdit();
            entity.Reqcode = 2;
            entity.Status = "A";
            // CancelEdit must restore both fields changed after BeginEdit, the int and the string
            // alike.
            entity.CancelEdit();

            Assert.Equal(1, entity.Reqcode);
            Assert.Equal("P", entity.Status);
        }

        [Fact]
        public void EndEdit_KeepsTheEditedValues()
        {
            var entity = new ReceiptRequestEntity { Status = "P" };

            entity.BeginEdit();
            entity.Status = "A";
            entity.EndEdit();
            // Once EndEdit has run, a later CancelEdit must not roll back to the values kept by
            // BeginEdit.
            entity.CancelEdit();

            Assert.Equal("A", entity.Status);
        }

        [Fact]
        public void BranchMaster_RaisesPropertyChangedWhenAPropertyIsSet()
        {
            var branch = new GetBranchMaster();
            string changed = null;
            ((INotifyPropertyChanged)branch).PropertyChanged += (s, e) => changed = e.PropertyName;

            // Setting the property directly must raise the event named after it.
            branch.BRANCHCODE = "B1";

            Assert.Equal("BRANCHCODE", changed);
        }

        [Fact]
        public void OdinMarginUpload_CopyConstructorTakesTheCriteriaOfTheSource()
        {
            var source = new OdinMarginUpload { transactionDate = new System.DateTime(2024, 3, 31) };

            var copy = new OdinMarginUpload(source);
            // Changing the source after copying proves the copy holds its own value rather than
            // reading the source.
            source.transactionDate = new System.DateTime(2024, 4, 1);

            Assert.Equal(new System.DateTime(2024, 3, 31), copy.transactionDate);
        }

        [Fact]
        public void ModelConverters_GiveTheDefaultOrNullForAMissingValue()
        {
            // DBNull and empty text both count as missing. The value-type converters give zero,
            // the default or false, while the Nullable converters and Byte give null.
            Assert.Equal(0, ModelConverters.Int32(System.DBNull.Value));
            Assert.Equal(default(System.DateTime), ModelConverters.DateTime(""));
            Assert.Null(ModelConverters.NullableDateTime(System.DBNull.Value));
            Assert.Null(ModelConverters.Nullable.Int32(""));
            Assert.Null(ModelConverters.Byte(System.DBNull.Value));
            Assert.False(ModelConverters.Boolean(System.DBNull.Value));
        }

        [Fact]
        public void ModelConverters_StringTrimsTheColumnPaddingAndStringWithoutTrimKeepsIt()
        {
            Assert.Equal("C1", ModelConverters.String("C1   "));
            Assert.Equal("C1   ", ModelConverters.StringWithoutTrim("C1   "));
            // String turns DBNull into an empty string, not null, and it trims the trailing blanks
            // that fixed-width columns carry.
            Assert.Equal(string.Empty, ModelConverters.String(System.DBNull.Value));
        }
    }
}
