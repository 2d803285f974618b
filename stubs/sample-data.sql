-- Sample data for a run of PTR.exe, as the main program PT.exe would have written it: one client
-- (Australia), the general info row (metric, internet sync on), two pools with a current
-- registration and their system reminders, the backyard pool's basic water test due today.
INSERT INTO Client (RegoId, Surname, FirstNameOrInitial, RegoDate, Address, Suburb, State, Country, PostCode, MaritalStatus, AgeGroup)
  VALUES ('R-2026-0001', 'Citizen', 'Jan', date('now', 'localtime') || ' 00:00:00', 'Reef St', 'Cairns', 'QLD', 'Australia', '4870', 'Married', '35-45');
INSERT INTO GeneralInfo (SummerStart, WinterStart, UnitMeasureType, InternetConnect) VALUES (10, 4, 'Metric', 1);
INSERT INTO Pool (Name, Volume, Surface, Indoor, Type, WaterSource, Builder, BuiltDate, SanitiserType, AcidType, Notes, RegoId, RegoDueDate)
  VALUES ('Backyard Pool', 50000, 'Fibreglass', 0, 'Inground Pool', 'Town Water', 'Blue Pools', '2015-03-05 00:00:00',
          'Liquid Chlorine', 'Liquid Pool Acid', '', 'P-0001', date('now', 'localtime', '+1 year') || ' 00:00:00');
INSERT INTO Pool (Name, Volume, Surface, Indoor, Type, WaterSource, Builder, BuiltDate, SanitiserType, AcidType, Notes, RegoId, RegoDueDate)
  VALUES ('Garden Spa', 2000, 'Acrylic', 0, 'Spa', 'Rainwater Tank Water', 'Spa World', '2019-11-20 00:00:00',
          'Bromine', 'Dry Pool Acid', '', 'P-0002', date('now', 'localtime', '+1 year') || ' 00:00:00');
INSERT INTO Reminders (PoolId, OriginalDate, ActionType, Type, Description, DueDate, SystemRemind)
  SELECT PoolId, date('now', 'localtime', '-14 days') || ' 00:00:00', 'Basic Water Test Reminder', '2 Weeks', 'Basic Water Test Due',
         date('now', 'localtime') || ' 00:00:00', 1 FROM Pool WHERE Name = 'Backyard Pool';
INSERT INTO Reminders (PoolId, OriginalDate, ActionType, Type, Description, DueDate, SystemRemind)
  SELECT PoolId, date('now', 'localtime') || ' 00:00:00', 'Advanced Water Test Reminder', '1 Month', 'Advanced Water Test Due',
         date('now', 'localtime', '+1 month') || ' 00:00:00', 1 FROM Pool;
INSERT INTO Reminders (PoolId, OriginalDate, ActionType, Type, Description, DueDate, SystemRemind)
  SELECT PoolId, date('now', 'localtime') || ' 00:00:00', 'Basic Water Test Reminder', '2 Weeks', 'Basic Water Test Due',
         date('now', 'localtime', '+14 days') || ' 00:00:00', 1 FROM Pool WHERE Name = 'Garden Spa';
