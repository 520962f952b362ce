-- Schema of MailList.db3, the local caller-name store that PbxRecordReceived.GetFromLocalDb reads.
CREATE TABLE IF NOT EXISTS PhoneNumbers (Number Text, Name Text, Type Text);
