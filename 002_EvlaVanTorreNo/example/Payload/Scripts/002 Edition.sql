INSERT INTO Settings (Name, Value) VALUES ('Customer', '$CustomerName'), ('Edition', '$Edition'), ('PreviousEdition', '$PreviousEdition')
