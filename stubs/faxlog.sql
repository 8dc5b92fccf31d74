-- The fax server's log database as the stand-in SQL Server starts it: sent and received faxes.
CREATE TABLE SendFaxes (ID INTEGER PRIMARY KEY, UserID TEXT, UserEmail TEXT, "ReceiverNr." TEXT,
  DeliveryTime TEXT, NrTry INTEGER, Status TEXT, NumberOfPages INTEGER, ConnectionTime TEXT);
INSERT INTO SendFaxes VALUES (1, 'Administrator', 'admin@faxserver.example', '030111222', '2026-12-01 09:15', 1, 'FaxOK', 2, '00:00:41');
INSERT INTO SendFaxes VALUES (2, 'faxuser', 'user@faxserver.example', '089333444', '2026-12-01 10:02', 1, 'FaxOK', 1, '00:00:22');
INSERT INTO SendFaxes VALUES (3, 'faxuser', 'user@faxserver.example', '040555666', '2026-12-02 11:30', 3, 'BadFax', 0, '00:00:00');
INSERT INTO SendFaxes VALUES (4, 'Administrator', 'admin@faxserver.example', '069777888', '2026-12-03 14:45', 2, 'BadFax', 0, '00:00:00');
INSERT INTO SendFaxes VALUES (5, 'Administrator', 'admin@faxserver.example', '0221999000', '2026-12-04 08:05', 1, 'PollFax', 3, '00:01:05');
CREATE TABLE ReceivedFaxes (ID INTEGER PRIMARY KEY, SenderNr TEXT, ReceivingTime TEXT, "NumberOfPages." INTEGER,
  Status TEXT, UserEmail TEXT, ReceiverNr TEXT, ConnectionTime TEXT);
INSERT INTO ReceivedFaxes VALUES (1, '030123123', '2026-12-05 07:55', 1, 'FaxOK', 'sales@faxserver.example', '4711', '00:00:19');
INSERT INTO ReceivedFaxes VALUES (2, '089456456', '2026-12-06 16:20', 4, 'FaxOK', 'received@faxserver.example', '4712', '00:01:48');
